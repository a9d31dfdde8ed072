/*
 * Keeps an ordered list of import entries, one per subsystem. Each entry holds a subsystem ID, a
 * placement folder path, and three internal ID arrays for backed up, current and in-update IDs.
 * Entries are reached by position or by subsystem ID. The ID lookup scans from the front and
 * returns the first match, so Add allows duplicate IDs but only the earliest one is reachable by
 * ID. The collection also carries an excluded client ID and the subsystem ID of a client saved on
 * error, both independent of the list.
 */
using System;
using Microsoft.VisualBasic.CompilerServices;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data 
{
    /// <summary>
    /// CmmImportInfo の概要の説明です。
    /// </summary>
    [ClassVersionAttribute("1.0.1")]
	public class CmmImportInfoCollection 
	{

		// プロパティ変数の定義域
        private System.Collections.ArrayList m_Items = null;
		/// <summary>
		/// Not used by any lookup here. It is set and read only through DelKomonsakiID.
		/// </summary>
		private string m_DelKomonsakiID;
        private string m_ErrSubSystemID;


        /// <summary>
        /// クエリ情報の取得格納をするためのクラスです。
        /// </summary>
        /// <remarks>機能</remarks>
		public class CmmImportInfo
		{			  		  
			// プロパティ変数の定義域
			private string m_SubSystemID;
			private string m_MeltFolPath;
			/// <summary>
			/// The three ID arrays are kept as given and may be null. Nothing checks that their
			/// lengths agree.
			/// </summary>
			private string[] m_bkupNaibuID;
			private string[] m_nowNaibuID;
			private string[] m_UpdateNaibuID;

			/// <summary>
			/// Constructor
			/// </summary>
			public CmmImportInfo()
			{
			}

			/// <summary>
			/// サブシステムのIDのプロパティ(取得設定)
			/// </summary>
			public string SubSystemID
			{
				get
				{
					return m_SubSystemID;  
				}
				set
				{
					m_SubSystemID = value;
				}
			}

			/// <summary>
			/// 配置先フォルダパスのプロパティ(取得設定)
			/// </summary>
			public string MeltFolPath
			{
				get
				{
					return m_MeltFolPath;  
				}
				set
				{
					m_MeltFolPath = value;
				}
			}

			/// <summary>
			/// バックアップ退避した内部IDのプロパティ(取得設定)
			/// </summary>
			public string[] BackupNaibuID
			{
				get
				{
					return m_bkupNaibuID;  
				}
				set
				{
					m_bkupNaibuID = value;
				}
			}

			/// <summary>
			/// 現在の内部IDのプロパティ(取得設定)
			/// </summary>
			public string[] NowNaibuID
			{
				get
				{
					return m_nowNaibuID;  
				}
				set
				{
					m_nowNaibuID = value;
				}
			}

			/// <summary>
			/// 更新中の内部IDのプロパティ(取得設定)
			/// </summary>
			public string[] UpdateNaibuID
			{
				get
				{
					return m_UpdateNaibuID;  
				}
				set
				{
					m_UpdateNaibuID = value;
				}
			}
		} 


		/// <summary>
		/// Constructor
		/// </summary>
		public CmmImportInfoCollection() 
		{
			// The list is created here and never replaced, so m_Items is not null after
			// construction.
			m_Items = new System.Collections.ArrayList();
		}

        /// <summary>
        /// 要素にアクセスするインデックス
        /// </summary>
        public CmmImportInfoCollection.CmmImportInfo this[int Index]
        {
            get
            {
                // ArrayList throws ArgumentOutOfRangeException when Index is negative or not less
                // than Count.
                return (CmmImportInfoCollection.CmmImportInfo)m_Items[Index];
            }
            set
            {
                // Replaces an existing slot in place and cannot append, so Index must already
                // exist.
                m_Items[Index] = value;
            }
        }

        /// <summary>
        /// CmmImportInfo 格納内容SubSystemID取得用
        /// </summary>
        public CmmImportInfoCollection.CmmImportInfo this[string SubSystemID]
        {
            get
            {
                // Delegates to GetItem, which throws rather than returning null when no entry has
                // this subsystem ID.
                return GetItem(SubSystemID);
            }
            set
            {
                // Finds the existing entry first. If none matches, GetItem throws and the list is
                // unchanged.
                CmmImportInfoCollection.CmmImportInfo wItem = GetItem(SubSystemID);
                // The new value is not checked. If it carries a different SubSystemID, the entry
                // can afterwards be found only under that new ID.
                m_Items[m_Items.IndexOf(wItem)] = value;
            }
        }

        /// <summary>
        /// 要素の数
        /// </summary>
        public int Count
        {
            // Counts every entry, including duplicates and entries added with no ID.
            get { return m_Items.Count; }
        }

		/// <summary>
		/// Add実装関数
		/// </summary>
        public void Add()
        {
            // Adds an entry whose properties are all null, including SubSystemID.
            m_Items.Add(new CmmImportInfo());
        }

		/// <summary>
		/// Add実装関数
		/// </summary>
        public void Add(string SubSystemID)
        {
            // Shorthand that sets the subsystem ID, an empty folder path, and null for all three
            // ID arrays.
            Add(SubSystemID, "", null, null, null);
        }

		/// <summary>
		/// Add実装関数
		/// </summary>
		public void Add(string SubSystemID, string MeltFolPath, string[] BackupNaibuID, string[] NowNaibuID, string[] UpdateNaibuID)
        {
            CmmImportInfoCollection.CmmImportInfo wItem = new CmmImportInfoCollection.CmmImportInfo();
            wItem.SubSystemID = SubSystemID;
            wItem.MeltFolPath = MeltFolPath;
            // The arrays are stored by reference, so later changes to a caller's array show up in
            // the entry.
            wItem.BackupNaibuID = BackupNaibuID;
            wItem.NowNaibuID = NowNaibuID;
            wItem.UpdateNaibuID = UpdateNaibuID;
            
            // There is no duplicate check. Adding an ID already present appends a second entry
            // that GetItem never returns.
            m_Items.Add(wItem);
        }

		/// <summary>
		/// Remove実装関数
		/// </summary>
        public void Remove(int Index)
        {
            // Later entries shift down by one, so positions held by callers become stale after a
            // removal.
            m_Items.RemoveAt(Index);
        }

		/// <summary>
        /// Item CmmImportInfo 格納内容サブシステムID取得用
		/// </summary>
        private CmmImportInfoCollection.CmmImportInfo GetItem(string SubSystemID)
        {
            if (m_Items == null)
            {
                throw (new Exception("範囲外のインデックスが指定されました。"));
            }

            for (int i = 0; i < m_Items.Count; i++)
            {
                // The final false requests a case-sensitive binary comparison. CompareString also
                // treats a null string as empty, so null and "" match each other. For example,
                // with entries "A" then "a", a lookup of "a" returns the second entry.
                if (Operators.CompareString(((CmmImportInfoCollection.CmmImportInfo)m_Items[i]).SubSystemID, SubSystemID, false) == 0)
                {
                    return (CmmImportInfoCollection.CmmImportInfo)m_Items[i];
                }
            }

            // Reached when no entry matches, including on an empty list. The exception is a plain
            // Exception.
            throw (new Exception("範囲外のインデックスが指定されました。"));
        }



		/// <summary>
		/// プロパティ：除外顧問先IDの取得設定
		/// </summary>
		public string DelKomonsakiID
		{
			get
			{
				return m_DelKomonsakiID;  
			}
			set
			{
				m_DelKomonsakiID = value;
			}
		}

		/// <summary>
		/// プロパティ：エラー退避した顧問先のサブシステムID
		/// </summary>
		public string ErrSubSystemID
		{
			get
			{
				return m_ErrSubSystemID;  
			}
			set
			{
				m_ErrSubSystemID = value;
			}
		}
	}
}
