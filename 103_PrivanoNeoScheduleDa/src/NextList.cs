/*
 * Reads and writes NextSchedule.xml directly under the Neo root, and names its Setting and Display
 * tables. Write works on the caller's own DataSet. It detaches any Display and FileInformation
 * tables so only the rest is serialized, deletes the old file and saves the new XML with a
 * declaration. It then passes FileInformation and the saved path to setFileInformation and re-adds
 * both tables. Read loads the file only when it exists. Two factories return empty DataSets from
 * the embedded NextList.xsd and NextList_Display.xsd schemas.
 */
namespace Privano.Neo.Schedule.Da
{
	using System;
    using System.IO;
    using System.Data;
    using System.Xml;

    using Privano.Neo.Base.DataAccesses; 

	/// <summary>
	/// 次回実行スケジュールファイルのデータアクセスクラス
	/// </summary>
	public class NextList : DataAccess
	{
		#region メンバ
		/// <summary>
		/// Write detaches the table by the TABLENAME_DISPLAY name; the properties below expose both
		/// names through an instance.
		/// </summary>
		public const string TABLENAME_SETTING = "Setting";
		public const string TABLENAME_DISPLAY = "Display";

		public string TableNameDisplay
		{
			get
			{
				return TABLENAME_DISPLAY;
			}
		}

		public string TableNameSetting
		{
			get
			{
				return TABLENAME_SETTING;
			}
		}

		private string _path = "";

        /// <summary>
        /// 次回実行スケジュールファイルの保存先
        /// </summary>
        public string Location
        {
            get
            {
                return this._path;
            }
        }
		#endregion

		#region コンストラクタ
		/// <summary>
		/// NextListクラスのデフォルト コンストラクタ
		/// </summary>
        public NextList()
        {
            // For a root of C:\Neo this gives C:\Neo\NextSchedule.xml, outside the
            // Settings\Schedule folder that the change and setting files use.
            this._path = string.Format("{0}\\{1}",
                Common.GetNeoRoot(),
				"NextSchedule.xml");
        }
        #endregion

        /// <summary>
        /// 次回実行スケジュールファイルを読み込み
        /// </summary>
        /// <param name="ds">DataSet</param>
        public void Read(DataSet ds)
        {
            try
            {
                // Without the file, ds keeps its current contents.
                if (File.Exists(this._path))
                    this.Read(ds, this._path);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 次回実行スケジュールファイルに書き込み
        /// </summary>
        /// <param name="ds">write DataSet</param>
        public void Write(DataSet ds)
        {
			try
            {
				DataTable tableDisplay = null;
				bool hasDisplay = false;
				if(ds.Tables.Contains(TABLENAME_DISPLAY))
				{
					hasDisplay = true;
					tableDisplay = ds.Tables[TABLENAME_DISPLAY];
					// Removed so it is not serialized; it is added back after the save.
					ds.Tables.Remove(TABLENAME_DISPLAY);
				}

				//既存ファイルを削除
				if (File.Exists(_path))
				{
					// From here on the old file is gone, so if a later step throws, no file is
					// left at this path and the detached tables are not re-added to ds.
					File.Delete(_path);
				}
				
                DataTable samaTable = null;
                if (ds.Tables.Contains("FileInformation"))
                {
                    samaTable = ds.Tables["FileInformation"];
                    ds.Tables.Remove("FileInformation");
                }
                MemoryStream stream = new MemoryStream();
                // ds itself is serialized, not a copy, which is why the tables above are detached
                // first.
                ds.WriteXml(stream);

                XmlDocument _doc = new XmlDocument();
                stream.Seek(0, SeekOrigin.Begin);
                _doc.Load(stream);
                XmlDeclaration dec = _doc.CreateXmlDeclaration("1.0", "utf-8", null);
                XmlNode root = _doc.DocumentElement;

                _doc.InsertBefore(dec, root);
                _doc.Save(this._path);

                if (null != samaTable)
                {
					this.setFileInformation(samaTable, this._path);
                    // Remove then Add places the restored tables after the others, so their
                    // positions in ds.Tables can differ from before the call.
                    ds.Tables.Add(samaTable);
                }
				if(hasDisplay)
				{
					ds.Tables.Add(tableDisplay);
				}
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// 次回実行スケジュールファイルのスキーマを返す。
		/// </summary>
		/// <returns>DataSet</returns>
        public DataSet CreateNextList()
        {
            DataSet ds = new DataSet();
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("NextList.xsd"));
            return ds;
        }

        /// <summary>
        /// 次回実行スケジュールファイル先表示用テーブルのスキーマを返す
        /// </summary>
        /// <returns>DataSet</returns>
        public DataSet CreateNextListDisplay()
        {
            DataSet ds = new DataSet();
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("NextList_Display.xsd"));
            return ds;
        }
    }
}
