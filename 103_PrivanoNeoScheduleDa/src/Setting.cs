/*
 * Loads the schedule settings file Settings\Schedule\Setting.xml into a typed DataSet and saves it
 * back. Read loads the raw XML and copies each Setting row by position into a Ds_Setting row,
 * putting the NoFileOfFlow marker where User is empty and parsing four date columns. A row with
 * any unparsable date is dropped, each bad date adds an ErrorInfo to the returned list, and
 * accepted rows are merged into the caller's DataSet. Write blanks the marker again on a copy,
 * creates the folder if needed and saves with a Version element and an XML declaration.
 */
namespace Privano.Neo.Schedule.Da
{
	using System;
    using System.IO;
    using System.Data;
    using System.Xml;

    using Privano.Neo.Base.DataAccesses;
    using Privano.Neo.Schedule.Da.Resources;
    
	/// <summary>
	/// 設定ファイルのデータアクセスクラス
	/// </summary>
	public class Setting : DataAccess
	{

		/// <summary>
		/// 設定ファイルのColumn名の並び
		/// </summary>
        public enum SettingColumns : int
		{
			/// <summary>
			/// Values run from 0 (Protocol) to 17 (Comment) in declaration order and serve as
			/// column indexes. Read's literal indexes 0 to 17 assume this same order, so inserting
			/// or reordering a member shifts the two apart.
			/// </summary>
			Protocol,
			Flow,
			User,
			File,
			Schedule,
			PeriodBegin,
			PeriodEnd,
			PrevScheduleDateTime,
			ExecutedDateTime,
			ExecutedResult,
			Interval,
			ExecutionWeek,
			ExecutionDay,
            SpecifiedDate,
			ExecutionTime,
			ReceiveType,
			ErrorSettings,
			Comment,
		}

        private string _path = "";

        /// <summary>
        /// スケジュール設定ファイルの保存先
        /// </summary>
        public string Location
        {
            get
            {
                return this._path;
            }
        }

        #region コンストラクタ
        /// <summary>
		/// SettingXmlクラスのデフォルト コンストラクタ
		/// </summary>
        public Setting()
        {
            // For a root of C:\Neo this gives C:\Neo\Settings\Schedule\Setting.xml.
            this._path = string.Format("{0}\\{1}\\{2}\\{3}",
                Common.GetNeoRoot(),
                "Settings",
                "Schedule",
                "Setting.xml");
        }
        #endregion

        /// <summary>
        /// 設定ファイルを読み込み
        /// </summary>
        /// <param name="dsSetting">返却DataSet</param>
        public ErrorList Read(DataSet dsSetting)
        {
			// Stays empty when every row parses; otherwise it holds one entry per failed date
			// field.
			ErrorList list = new ErrorList();
			try
            {
				// MessageID is set on this object before each message is built, so the fixed and
				// variable texts belong to that ID.
				Common common = Common.GetInstance();
				// Loaded without a schema and, unlike ChangeList and NextList, without an
				// existence check; columns are then read by position, so the file's column order
				// must follow SettingColumns.
				DataSet dsSettingXml = new DataSet();
				//設定ファイル（XML）をDataSetに読み込む。
                this.Read(dsSettingXml, this._path);

				#region ローカル変数
				string nowFlow = string.Empty;
				string whereDate = string.Empty;
				string whatItem = string.Empty;
                DateTime value;
                // Placeholder for a failed date; such a row is never added, so this value does not
                // reach dsSetting.
                DateTime dateTime = DateTime.Parse("1900-01-01T00:00:00");
                DataRow row = null;
                // Null when the file has no Setting rows; the loop is then skipped and an empty
                // typed DataSet is merged.
                DataTable settingTable = dsSettingXml.Tables["Setting"];
                bool hasInsertError = false;
                //読込みdataSetの定義
                DataSet dsSchedulaSetting = this.CreateSetting();
                #endregion

				if (null != settingTable)
				{
					foreach (DataRow readRow in settingTable.Rows)
                    {
                        hasInsertError = false;
                        // NewRow only shapes the row by the schema; it joins the table at the
                        // Rows.Add below.
                        row = dsSchedulaSetting.Tables[0].NewRow();

                        //protocol
                        row[0] = readRow[0];
						
                        //flow
                        row[1] = nowFlow = readRow[1].ToString();

						//user
						if(string.IsNullOrEmpty(readRow[2].ToString()))
						{
							// An empty or DBNull User becomes the marker text, which Write turns
							// back into an empty string.
							row[2] = Statements.NoFileOfFlow.ToString();
						}
						else
						{
							row[2] = readRow[2].ToString();
						}
                        
						//file
                        row[3] = readRow[3].ToString();
						//schedule
						whereDate = readRow[4].ToString();
						// Kept with the flow for the error text, so messages name the flow and
						// schedule of the bad row.
						row[4] = whereDate;
                        //PERIOD_BEGIN
                        if (DateTime.TryParse(readRow[5].ToString(), out value))
                        {
                            row[5] = value;
                        }
                        else
                        {
                            // A DBNull column also lands here, since its text is empty and fails
                            // TryParse.
                            row[5] = dateTime;
                            hasInsertError = true;
							whatItem = "PeriodBegin";
							// The two period fields use 10204107 and the two date-time fields
							// below use 10204106; each message is the fixed text followed by the
							// variable text filled with flow, schedule and field name.
							common.MessageID = "10204107";
							string message = common.GetFixedMessage()
								+ common.GetVariableMessage(new string [] {nowFlow, whereDate, whatItem});
							list.Add(new ErrorInfo(String.Empty, message, common.MessageID, string.Empty, string.Empty,
								new string[] { whatItem }));
                        }
                        //PERIOD_END
                        if (DateTime.TryParse(readRow[6].ToString(), out value))
                        {
                            row[6] = value;
                        }
						else
						{
							row[6] = dateTime;
							hasInsertError = true;
							// Each failing field adds its own entry, so a row with a bad
							// PeriodBegin and a bad PeriodEnd gives two errors and is dropped
							// once.
							whatItem = "PeriodEnd";
							common.MessageID = "10204107";
							string message = common.GetFixedMessage()
								+ common.GetVariableMessage(new string [] {nowFlow, whereDate, whatItem});
							list.Add(new ErrorInfo(String.Empty, message, common.MessageID, string.Empty, string.Empty,
								new string[] { whatItem }));
						}
                        //PREV_SCHEDULE_DATETIME
                        if (DateTime.TryParse(readRow[7].ToString(), out value))
                        {
                            row[7] = value;
                        }
						else
						{
							row[7] = dateTime;
							hasInsertError = true;
							whatItem = "PrevScheduleDateTime";
							common.MessageID = "10204106";
							string message = common.GetFixedMessage()
								+ common.GetVariableMessage(new string [] {nowFlow, whereDate, whatItem});
							list.Add(new ErrorInfo(String.Empty, message, common.MessageID, string.Empty, string.Empty,
								new string[] { whatItem }));
						}
                        //EXECUTED_DATETIME
                        if (DateTime.TryParse(readRow[8].ToString(), out value))
                        {
                            row[8] = value;
                        }
						else
						{
							row[8] = dateTime;
							hasInsertError = true;
							whatItem = "ExecutedDateTime";
							common.MessageID = "10204106";
							string message = common.GetFixedMessage()
								+ common.GetVariableMessage(new string [] {nowFlow, whereDate, whatItem});
							list.Add(new ErrorInfo(String.Empty, message, common.MessageID, string.Empty, string.Empty,
								new string[] { whatItem }));
						}
                        //EXECUTED_RESULT
                        row[9] = readRow[9];
                        //INTERVAL
                        row[10] = readRow[10];

                        //EXECUTION_WEEK
                        row[11] = readRow[11];
                        //EXECUTION_DAY
                        row[12] = readRow[12];
                        //SPECIFIED_DATE
                        row[13] = readRow[13];
                        //EXECUTION_TIME
                        row[14] = readRow[14];

                        //RECEIVE_TYPE
                        row[15] = readRow[15];

                        //ERROR_SETTINGS
                        row[16] = readRow[16];
                        //COMMENT
                        row[17] = readRow[17];

						// Only rows whose four dates all parsed are added.
						if(!hasInsertError)dsSchedulaSetting.Tables[0].Rows.Add(row);
					}
				}
                // Merge adds the accepted rows to the caller's DataSet without clearing what it
                // already holds.
                dsSetting.Merge(dsSchedulaSetting);
				common = null;
            }
            catch(Exception exp)
            {
                throw exp;
            }
			// Date failures are reported only through this list; Read does not throw for them.
			return list;
		}

        /// <summary>
        /// 設定を設定ファイルに書き込み
        /// </summary>
        /// <param name="dsSetting"></param>
        public void Write(DataSet dsSetting)
        {
            try
            {
                DataSet dsCopy = dsSetting.Copy();

                #region フロー追加対応

                // 作られたフローも読み込んでしまうためUser_Not_Fileをブランクに戻して保存行わない
                DataView view = new DataView(dsCopy.Tables[0]);
                view.RowFilter = string.Format("User = '{0}'", Statements.NoFileOfFlow.ToString());
                foreach (DataRowView row in view)
                {
                    // The enum gives the column index, here 2.
                    row[(int)SettingColumns.User] = string.Empty;
                }
				#endregion


                #region ファイルの存在確認
                FileInfo fileInfo = new FileInfo(this._path);
                // Creates the Settings\Schedule folder when missing, so the Save below has a place
                // to write.
                if (!fileInfo.Directory.Exists)
                {
                    try
                    {
                        fileInfo.Directory.Create();
                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }
                }
                #endregion

                #region 書込み

				MemoryStream stream = new MemoryStream();
				// Writes the XML data to a MemoryStream
                dsCopy.WriteXml(stream);

                // Forms the XmlDocument on the Stream
                XmlDocument _doc = new XmlDocument();
                stream.Seek(0, SeekOrigin.Begin);
                _doc.Load(stream);
                XmlDeclaration dec = _doc.CreateXmlDeclaration("1.0", "utf-8", null);
                XmlNode root = _doc.DocumentElement;

				// Inserted before the root's first child, so Version comes ahead of all serialized
				// rows and carries the text from Common.GetScheduleSettingsVersion.
				XmlElement elm = _doc.CreateElement("Version");
				elm.InnerText = Common.GetScheduleSettingsVersion();
				root.InsertBefore(elm, root.FirstChild);

                _doc.InsertBefore(dec, root);

				_doc.Save(this._path);

                #endregion
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// 設定ファイルのスキーマを返す。
		/// </summary>
		/// <returns>DataSet</returns>
        public DataSet CreateSetting()
        {
            DataSet ds = new DataSet();
            // Shapes the DataSet that Read fills and merges.
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("Ds_Setting.xsd"));
            return ds;
        }

        /// <summary>
        /// 設定ファイル（XML）のスキーマを返す。
        /// </summary>
        /// <returns>DataSet</returns>
        public DataSet CreateXmlSetting()
        {
            DataSet ds = new DataSet();
            // Describes the file's own layout, separate from the Ds_Setting shape Read produces.
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("Setting.xsd"));
            return ds;
        }
    }
}
