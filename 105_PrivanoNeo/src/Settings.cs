using System;
using System.Collections.Generic;
using System.Text;

using System.Xml;
using System.Xml.Schema;
using System.Xml.Linq;

using System.Data;

using System.Reflection;
using System.IO;
using System.Text.RegularExpressions;
using System.Linq;

using Privano.Neo.Resources;

namespace Privano.Neo
{
	/// <summary>
	/// Reads and schema checks rewrite the instance fields _ItemErrOutput and HappenErrs, so calls
	/// made on one instance share that state. The static members CreateUserList and CreateFileList
	/// need no instance.
	/// </summary>
	public class Settings
	{
		/// <summary>
		/// Direction values stored in the SendOrReceive column and written to the SendOrReceive
		/// element. BoxReceive also serves as the fixed File name of the single box-receive row per
		/// user. That is how ReadFileData, ReadUserFileData and WriteBoxReceiveType identify that
		/// row, and why DeleteFile leaves a row with that name in place.
		/// </summary>
		public const string SEND_OR_RECEIVE_SEND    = "Send";
		public const string SEND_OR_RECEIVE_RECEIVE = "Receive";
		public const string SEND_OR_RECEIVE_BOX     = "BoxReceive";
		
		/// <summary>
		/// Values of the JXC_ProxyMode column. Only PROXY_MODE_SETTING is compared in this class:
		/// CheckContradiction requires a ProxyServer under it and forbids server, proxy user and
		/// proxy password under any other value, while CheckUriFormat and the basic-authorization
		/// check look at the proxy fields only in that mode.
		/// </summary>
		public const string PROXY_MODE_NONE         = "None";
		public const string PROXY_MODE_SETTING      = "ProxySetting";
		public const string PROXY_MODE_DEFAULT      = "DefaultProxy";

		/// <summary>
		/// Backup file-name types switched on in CheckContradiction. TypeA needs BackupFileName,
		/// TypeB needs SaveFolderName (plus Extension on the send side), and TypeC needs Extension.
		/// Any other non-empty value passes the switch without further checks.
		/// </summary>
		public const string BACKUP_TYPE_A           = "TypeA";
		public const string BACKUP_TYPE_B           = "TypeB";
		public const string BACKUP_TYPE_C           = "TypeC";

        /// <summary>
        /// Name of the embedded XSD resource that CheckXmlSchema loads through
        /// Utility.GetStreamFromNamespaceResources before it validates a user file.
        /// </summary>
        private const string SCHEMA_FILE_NAME       = "UserInfo.xsd";
        /// <summary>
        /// Name of the embedded XML resource whose first row supplies the fallback values the write
        /// methods use whenever a column is empty after trimming.
        /// </summary>
        private const string JXC_DEFAULT_FILE_NAME  = "JXCData.xml";

        /// <summary>
        /// Decides the shape of GetErrorMessages output. False gives only the fixed message for
        /// util's current MessageID; true appends the variable part built from the arguments. The
        /// read methods set it to true only around Validate and clear it again in finally blocks.
        /// </summary>
        private bool _ItemErrOutput = false;

        public bool ItemErrOutput
        {
            get { return _ItemErrOutput; }
            set { _ItemErrOutput = value; }
        }

        /// <summary>
        /// Collects the schema errors of the most recent CheckXmlSchema call. That method replaces
        /// it with a new list before loading the file, and checkEverySchemaError appends to it
        /// while XmlDocument.Validate runs.
        /// </summary>
        public ErrorList HappenErrs;

        /// <summary>
        /// Message helper shared by every check. Each check assigns util.MessageID before calling
        /// GetFixedMessage, GetVariableMessage or GetErrorMessages, and reads util.MessageID back
        /// when stamping a failed row's ErrorCode.
        /// </summary>
        Common util;
		
		public string SCHEMA_PATH = "./Settings/JX";
        /// <summary>
        /// Relative folder joined to the assembly directory and '&lt;User&gt;.xml' to locate a
        /// settings file. With the assembly in C:\App and user Alpha, the read and write methods
        /// use C:\App\Settings\JX\Alpha.xml.
        /// </summary>
        public string SCHEMA_PATH_JXC = "Settings\\JX";

        /// <summary>
        /// Characters rejected by containsProhibitedCharacters in user names, file names and the
        /// SSL certificate path. containsProhibitedCharactersOnExtension also passes this string to
        /// containsProhibitedCharactersAndSoOn, where it acts as a list of symbols that are let
        /// through.
        /// </summary>
        private readonly string ProhibitedCharacters = "\\/:*?\"<>|&";
        /// <summary>
        /// Characters trimmed from both ends of nearly every value read from XML and of the User
        /// name used for the output file: ASCII space, the ideographic space U+3000, CR, LF and
        /// tab. The name checks compare a value with its trimmed form to find leading or trailing
        /// blanks.
        /// </summary>
        private readonly char[] WhiteSpaceCollapse = " \u3000\r\n\t".ToCharArray();

		//<summary>Create Settings Class instance</summary>
		public Settings()
		{
			// util is fetched once per Settings instance and then reused by every check and
			// message lookup.
			util = Common.GetInstance();
            // The flag starts false, so messages omit their variable parts until a validation pass
            // turns it on.
            _ItemErrOutput = false;
		}

		#region Read Information
		
		//<summary>read all information of user.</summary>
		public bool ReadUser(string User, DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList)
		{
			// Plain read with no schema check and no validation, so only the license gate and the
			// XML read itself can fail.
			return ReadUser(User, UserData, FileList, ref ErrorInfoList, false, false);
		}
		
		/// <summary>
		/// Appends one user row to UserData and that user's file rows to FileList, without clearing
		/// either first. The steps run in this order: license gate on the file path, optional
		/// schema check, ReadUserData, ReadFileData, optional Validate. The method returns true
		/// only when every step that ran succeeded; any failure or exception leaves its entry in
		/// ErrorInfoList and gives false.
		/// </summary>
		public bool ReadUser(string User, DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList, bool bIsValidate, bool isSchemaCheck)
		{
			bool ret = false;

            // The folder is found from the executing assembly's location rather than the current
            // directory, so the result does not depend on where the process was started.
            string CurrentPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string strXMLFilePath = CurrentPath + "\\" + SCHEMA_PATH_JXC + "\\" + User + ".xml";

            // ライセンス情報取得
            License licClass = new License();
            // License check on the concrete file. It runs before the schema check or parse, so a
            // refused file is never opened. The entry names the user as position, as user and as
            // the only element.
            if (!licClass.CanUseSettingFile(strXMLFilePath))
            {
                util.MessageID = "10201915";
                // _ItemErrOutput is normally false at this point, so GetErrorMessages returns only
                // the fixed text and leaves out the file name argument.
                string str = this.GetErrorMessages(User + ".xml");
                ErrorInfoList.Add(new ErrorInfo(User, str, util.MessageID, User, string.Empty, new string[] { User }));
                return false;
            }

			// The schema check happens before any row is added, so a file that fails it leaves
			// UserData and FileList exactly as they were.
			if(isSchemaCheck)
			{
				if(!this.CheckXmlSchema(User , ref ErrorInfoList)) return false;
			}

			try
			{
				// ReadUserData also verifies that the <User> element matches the file name. If it
				// fails, ReadFileData is skipped and FileList gets no rows from this file.
				if (!ReadUserData(strXMLFilePath, UserData, ErrorInfoList)) return false;
                if (!ReadFileData(strXMLFilePath, FileList, ErrorInfoList)) return false;

				if(bIsValidate)
				{
                    // With the flag on, every GetErrorMessages call inside Validate appends its
                    // variable part, e.g. the user name and the bad URL for a HostURL format
                    // error. The flag is cleared on both outcomes and again in finally.
                    _ItemErrOutput = true;
					if(!this.Validate(UserData , FileList , ref ErrorInfoList))
					{
                        _ItemErrOutput = false;
						return false;
					}
                    _ItemErrOutput = false;
				}

				// Reached only when reading and, if requested, validation succeeded.
				ret = true;
			}
			catch(Exception ex)
			{
				// Any exception from the readers or checks is recorded as its own entry; ret stays
				// false.
				ErrorInfoList.Add(new ErrorInfo(ex));
			}
            finally
            {
                // finally resets the flag even when an exception escapes the validation step, so
                // every exit leaves it false.
                _ItemErrOutput = false;
            }

			return ret;
		}

        //<summary>read all information of user.</summary>
        public bool ReadAllUser(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList)
        {
            // Reads every settings file without schema checks or validation; only license and XML
            // read problems reject a file.
            return ReadAllUser(UserList, FileList, ref ErrorInfoList, false, false);
        }

        /// <summary>
        /// Rebuilds UserList and FileList from every visible .xml file in the settings folder, in
        /// name order. Each file is read into scratch DataSets and merged only after it passes the
        /// license checks, the optional schema check, reading and, when requested, validation both
        /// alone and together with the files already merged. Rejected files show up only as
        /// ErrorInfoList entries and the result is still true. False means an exception, such as a
        /// missing folder, stopped the scan.
        /// </summary>
        public bool ReadAllUser(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList, bool bIsValidate, bool isSchemaCheck)
        {
            bool ret = false;

            bool bFunctionCheck = false;

            try
            {
                // All three collections are cleared, so the result reflects only this scan and the
                // caller's ErrorInfoList loses its earlier entries.
                UserList.Clear();
                FileList.Clear();

                ErrorInfoList.Clear();

                // ライセンス情報取得
                License licClass = new License();
                string licFCCode = string.Empty;
                string licErrMsg = string.Empty;
                // The function check is made once; its result decides for every file in the loop
                // below.
                bFunctionCheck = licClass.IsActivateFunctionCheck(License.FunctionMode.JxClient, out licFCCode, out licErrMsg);
                
                string CurrentPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                DirectoryInfo SettingJdinDir = new DirectoryInfo(CurrentPath + "\\" + SCHEMA_PATH_JXC);
                // Extensions are compared upper-cased, so .xml and .XML both match. Ordering by
                // name fixes which of two conflicting files is merged first, since each later file
                // is validated against the rows already accepted.
                var files =
                    from p in SettingJdinDir.GetFiles()
                    where p.Extension.ToUpper().Equals(".XML")
                    orderby p.Name
                    select p;
                foreach (FileInfo fi in files)
                {
                    // 非表示ファイルは処理しない
                    bool isHiddenFile = ((File.GetAttributes(fi.FullName) & FileAttributes.Hidden) == FileAttributes.Hidden);
                    // The user name comes from the file name; ReadUserData later rejects the file
                    // if its <User> element differs.
                    string USER = Path.GetFileNameWithoutExtension(fi.Name);

                    // Hidden files are passed over silently, with no error entry.
                    if (!isHiddenFile)
                    {
                        // ライセンス情報のチェック
                        if (!bFunctionCheck)
                        {
                            // When the function check failed, every visible file gets its own
                            // entry and is skipped, so the caller sees one entry per file rather
                            // than a single license error. The position is 'License', the message
                            // is the file name and the element is the user name.
                            util.MessageID = "10201915";
                            string str = fi.Name;
                            ErrorInfoList.Add(new ErrorInfo("License", str, util.MessageID, USER, string.Empty, new string[] { USER }));
                            continue;
                        }

                        // 設定数チェック
                        if (!licClass.CanUseSettingFile(fi.FullName))
                        {
                            // Per-file setting check: a file refused here is skipped while later
                            // files are still tried.
                            util.MessageID = "10201915";
                            string str = fi.Name;
                            ErrorInfoList.Add(new ErrorInfo("License", str, util.MessageID, USER, string.Empty, new string[] { USER }));
                            continue;
                        }

                        bool isXMLFileCorrect = true;
                        // Schema errors are appended by CheckXmlSchema itself, and the file is
                        // then skipped.
                        if (isSchemaCheck)
                        {
                            isXMLFileCorrect = this.CheckXmlSchema(USER, ref ErrorInfoList);
                        }

                        if (isXMLFileCorrect)
                        {
                            // 設定情報を一時変数に読み込む
                            DataSet dsUserList = CreateUserList();
                            // Scratch DataSets built from the embedded schemas keep a file that
                            // fails reading or validation from leaving partial rows in UserList or
                            // FileList. The && below short-circuits, so file rows are read only
                            // after the user row was read.
                            DataSet dsFileList = CreateFileList();
                            if (ReadUserData(fi.FullName, dsUserList, ErrorInfoList) && ReadFileData(fi.FullName, dsFileList, ErrorInfoList))
                            {
                                if (bIsValidate)
                                {
                                    // First pass validates the file alone, catching field-level
                                    // problems before it is compared with other files.
                                    _ItemErrOutput = true;
                                    if (Validate(dsUserList, dsFileList, ref ErrorInfoList))
                                    {
                                        // 読み込んだ一時データをDataSetに格納する前にRegist側と同じ投入が可能かどうか事前にチェックをする
                                        DataSet dsCheckUserList = CreateUserList();
                                        // Second pass: this file's rows and everything accepted so
                                        // far are merged into fresh DataSets, so the duplicate
                                        // checks (user name, user/file pair, JXC key, URI set)
                                        // also see earlier files. Merge copies rows, so Status
                                        // stamps from this pass land on the copies, not on
                                        // UserList or FileList.
                                        DataSet dsCheckFileList = CreateFileList();
                                        dsCheckUserList.Clear();
                                        dsCheckFileList.Clear();
                                        dsCheckUserList.Merge(dsUserList);
                                        dsCheckUserList.Merge(UserList);
                                        dsCheckFileList.Merge(dsFileList);
                                        dsCheckFileList.Merge(FileList);
                                        // Only a file that passes the combined check is merged
                                        // into the results; a conflict with an earlier file
                                        // rejects the later one.
                                        if (Validate(dsCheckUserList, dsCheckFileList, ref ErrorInfoList))
                                        {
                                            UserList.Merge(dsUserList);
                                            FileList.Merge(dsFileList);
                                        }
                                    }
                                    // Flag reset after this file's validation; the next file sets
                                    // it again.
                                    _ItemErrOutput = false;
                                }
                                else
                                {
                                    // Without validation, every readable file is merged as read.
                                    UserList.Merge(dsUserList);
                                    FileList.Merge(dsFileList);
                                }
                            }
                        }
                    }
                }
                // true means the scan finished, not that every file was accepted.
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            return ret;
        }

        //<summary>read file information of user.</summary>
        public bool ReadFile(string User, string File, DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList, string SendOrReceive)
        {
            // Single-file read with neither schema check nor validation.
            return ReadFile(User, File, UserData, FileList, ref ErrorInfoList, SendOrReceive, false, false);
        }

        /// <summary>
        /// Reads the user row and only the rows for one file of the given direction. The steps
        /// match ReadUser, except that ReadUserFileData picks the rows and any row whose File
        /// differs from the request is removed afterwards. Validation errors are left to
        /// ErrorInfoList and the Status columns: the method still returns true after validation
        /// reports problems.
        /// </summary>
        public bool ReadFile(string User, string File, DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList, string SendOrReceive, bool bIsValidate, bool isSchemaCheck)
		{
			bool ret = false;

            string CurrentPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string strXMLFilePath = CurrentPath + "\\" + SCHEMA_PATH_JXC + "\\" + User + ".xml";

            // ライセンス情報取得
            License licClass = new License();
            if (!licClass.CanUseSettingFile(strXMLFilePath))
            {
                util.MessageID = "10201915";
                string str = this.GetErrorMessages(User + ".xml");
                ErrorInfoList.Add(new ErrorInfo(User, str, util.MessageID, User, string.Empty, new string[] { User }));
                return false;
            }

			if(isSchemaCheck)
			{
				if(!this.CheckXmlSchema(User , ref ErrorInfoList)) return false;
			}

			try
			{
				if(!ReadUserData(strXMLFilePath, UserData, ErrorInfoList)) return false;
                // ReadUserFileData selects by direction. For Receive it also builds a BoxReceive
                // row from the matching receive element, which the loop below removes again.
                if (!ReadUserFileData(strXMLFilePath, File, FileList, ErrorInfoList, SendOrReceive)) return false;

                // 送信ファイル・受信ファイルは1ファイルのみしか取り込めない制限のため
                for (int i = FileList.Tables[0].Rows.Count - 1; i > -1; i--)
                {
                    // The loop walks backwards because Delete on a freshly added row removes it
                    // from the collection at once and would shift later indexes. 'FILE' resolves
                    // to the File column because DataTable column lookup falls back to a
                    // case-insensitive match. Example: asking for Receive file Orders yields rows
                    // BoxReceive and Orders; BoxReceive is deleted and Orders stays.
                    if (!FileList.Tables[0].Rows[i]["FILE"].Equals(File))
                    {
                        FileList.Tables[0].Rows[i].Delete();
                    }
                }

				if(bIsValidate)
                {
                    _ItemErrOutput = false;
					// The result of Validate is not used. Errors reach the caller through
					// ErrorInfoList and through the rows' Status, ErrorCode and ErrorDescription.
					this.Validate(UserData , FileList , ref ErrorInfoList);
                    _ItemErrOutput = true;
                }

				// Reached even when validation reported errors.
				ret = true;
			}
			catch(Exception ex)
			{
				ErrorInfoList.Add(new ErrorInfo(ex));
			}
            finally
            {
                _ItemErrOutput = false;
            }

			return ret;
		}

        //<summary>read file information of user. edit functions</summary>
        public bool ReadFileEx(string User, string File, DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList, string SendOrReceive)
        {
            // Variant for editing: the schema check always runs, validation never does, and no
            // rows are pruned. For a Receive request, the BoxReceive row built by ReadUserFileData
            // therefore stays in FileList next to the requested file.
            bool ret = false;

            string CurrentPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string strXMLFilePath = CurrentPath + "\\" + SCHEMA_PATH_JXC + "\\" + User + ".xml";

            // ライセンス情報取得
            License licClass = new License();
            if (!licClass.CanUseSettingFile(strXMLFilePath))
            {
                util.MessageID = "10201915";
                string str = this.GetErrorMessages(User + ".xml");
                ErrorInfoList.Add(new ErrorInfo(User, str, util.MessageID, User, string.Empty, new string[] { User }));
                return false;
            }

            // Unconditional schema check, done before any row is read.
            if (!this.CheckXmlSchema(User, ref ErrorInfoList)) return false;

            try
            {
                if (!ReadUserData(strXMLFilePath, UserData, ErrorInfoList)) return false;
                if (!ReadUserFileData(strXMLFilePath, File, FileList, ErrorInfoList, SendOrReceive)) return false;

                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            finally
            {
                _ItemErrOutput = false;
            }

            return ret;
        }

        //<summary>increase speed . create Default UserType information of DataSet</summary>
        private bool ReadDefaultJXCData(DataSet DefaultUserData, ref ErrorList ErrorInfoList)
        {
            // Loads the embedded JXCData.xml into the given DataSet; the write methods use
            // Tables[0].Rows[0] as their default row. A failure is logged and returns false. The
            // write methods do not check that result, so a failed load shows up as an exception at
            // their Tables[0] access, which their own catch records.
            bool ret = false;

            try
            {
                Stream stream = Utility.GetStreamFromNamespaceResources(JXC_DEFAULT_FILE_NAME);
                // ReadXml takes the table layout from the resource itself; no XSD is applied
                // first.
                DefaultUserData.ReadXml(stream);
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return ret;
       }

		// <summary>
		//  check user.xml file Schema 
		// </summary>
		// <param name="strFilePath">user.xml file path</param>
		public bool CheckXmlSchema(string User , ref ErrorList ErrorInfoList)
		{
			// Returns true only when the user's file loads and validates against UserInfo.xsd with
			// no error-severity events; warnings are ignored. The path comes from
			// Common.GetInstance().ApplicationPath rather than from the assembly location used by
			// the read methods.
			bool ret = false;

            // A fresh schema set on each call; the XSD is read from the assembly resources, not
            // from disk.
            XmlSchemaSet setInfomation = new XmlSchemaSet();

            // The using blocks dispose the resource stream and reader once Add has read the schema
            // into the set. Passing null as target namespace lets the set take the namespace
            // declared in the XSD.
            using (Stream stream = Utility.GetStreamFromNamespaceResources(SCHEMA_FILE_NAME))
            using (XmlReader reader = XmlReader.Create(stream))
            {
                // XmlSchemaを追加する。
                setInfomation.Add(null , reader);
            }

            // xml file read
            string strXMLFilePath = string.Format("{0}\\{1}\\{2}\\{3}.xml", Common.GetInstance().ApplicationPath, "Settings" , "JX" , User);
            XmlDocument xmlSettingInfomation = new XmlDocument();
            // With no resolver, external DTDs and entities referenced by the settings file are not
            // fetched while loading.
            xmlSettingInfomation.XmlResolver = null;

            // XMLのスキーマをチェックする。
            xmlSettingInfomation.Schemas = setInfomation;

            try
            {
                // New list on every call, so schema errors from an earlier call are not reported
                // again.
                HappenErrs = new ErrorList() ;
                // XMLファイルをロードする
                xmlSettingInfomation.Load(strXMLFilePath);
                // With a handler supplied, Validate reports each problem through
                // checkEverySchemaError instead of throwing, so all schema errors of the file are
                // collected.
                xmlSettingInfomation.Validate(new ValidationEventHandler(checkEverySchemaError));

                if(HappenErrs.Count == 0)
                {
                    ret = true;
                }
                else
                {
                    // Each schema error becomes a separate entry labeled '<User>.xml SchemaCheck',
                    // with code '1' and the user as element.
                    string strFileInfo = User + ".xml SchemaCheck";

                    for(int i=0;i<HappenErrs.Count;i++)
                    {
                        ErrorInfoList.Add(new ErrorInfo(strFileInfo , HappenErrs[i].ErrorMessage , "1" , User , string.Empty , new string[]{User}));
                    }

                    ret = false;
                }
            }
            catch (Exception ex)
            {
                // Load errors, such as a missing or malformed file, land here with the exception
                // message and their own code; HappenErrs is not copied in this case.
                ErrorInfoList.Add(new ErrorInfo(User + ".xml SchemaCheck" , ex.Message , "10201050" , User , string.Empty , new string[] { User } ));
                ret = false;
            }

			return ret;
		}

        /// <summary>
        /// ValidationEventHandler target: only errors are collected, warnings are dropped.
        /// </summary>
        private void checkEverySchemaError(Object sender, ValidationEventArgs args)
        {
            if (args.Severity != XmlSeverityType.Warning)
            {
                ErrorInfo ei = new ErrorInfo("Schema", args.Message);
                HappenErrs.Add(ei);
            }
        }
        #endregion

        #region Write Information
		//<summary>write file information of user setting file</summary>
        public bool WriteUser(DataSet UserData, DataSet FileList, ref ErrorList ErrorInfoList)
		{
			// Writes the complete settings file for the user in UserData row 0: Config holding
			// Version, one UserType, then FileType with every Send row, every Receive row and at
			// most one box section. The target file is created or overwritten. DBNull cells are
			// first turned into empty strings and license and disk space are checked. IO failures
			// are reported with one of two codes depending on util.CheckDiskFull.
			bool ret = false;

            // The write helpers cast cells with (string), and a DBNull left in a row would throw
            // InvalidCastException, so both sets are normalized before writing. This changes the
            // caller's DataSets in place.
            SetDataSetDbNullToEmpty(UserData);
            SetDataSetDbNullToEmpty(FileList);

			try
            {
                License licClass = new License();
                string licFCCode = string.Empty;
                string licErrMsg = string.Empty;
                if (!licClass.IsActivateFunctionCheck(License.FunctionMode.JxClient, out licFCCode, out licErrMsg))
                {
                    ErrorInfoList.Add(new ErrorInfo("License", licErrMsg, licFCCode, string.Empty, string.Empty, string.Empty));
                    return false;
                }

                // Disk space is checked before the file is opened, so a full disk is reported
                // without truncating the existing file.
                if (util.CheckDiskFull())
                {
                    // This entry takes its text from the Statements resources rather than from
                    // util.
                    ErrorInfoList.Add(new ErrorInfo(string.Empty, Privano.Neo.Resources.Statements.MessageOfDiskFull, "99999999", string.Empty, string.Empty));
                    return false;
                }

                // User name taken from the first row and trimmed. It names the file, so leading or
                // trailing blanks in the row do not end up in the file name.
                string User = UserData.Tables[0].Rows[0]["User"].ToString().Trim(WhiteSpaceCollapse);

                string CurrentPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                string strXMLFilePath = CurrentPath + "\\" + SCHEMA_PATH_JXC + "\\" + User + ".xml";

				XmlWriterSettings ws = new XmlWriterSettings();
				ws.Encoding = Encoding.UTF8;
				ws.Indent = true;
				ws.IndentChars = "\t";
                
				// XmlWriter.Create on a path creates or truncates the file, so the previous
				// contents are replaced entirely.
				XmlWriter writer = XmlWriter.Create(strXMLFilePath, ws);
				writer.WriteStartElement("Config");
				
				// Version
				writer.WriteStartElement("Version");
				// Version string supplied by Common, written ahead of the user data.
				writer.WriteString(Common.GetJXSettingsVersion());
				writer.WriteEndElement();	// Version

				// WriteUserType
				this.WriteUserType(writer , UserData, ref ErrorInfoList);

				// The Write helpers record their own exceptions in ErrorInfoList and return true;
				// their results are not checked here. Inside FileType the order is Send, Receive,
				// then the box section; ReadFileData reads them back by element name, so the order
				// only affects file layout.
				writer.WriteStartElement("FileType");

				// WriteCommonSendType
				WriteSendType(writer,FileList, ref ErrorInfoList);

				// WriteCommonReceiveType
				WriteReceiveType(writer, FileList, ref ErrorInfoList);

                // WriteBoxReceiveType
                WriteBoxReceiveType(writer, FileList, ref ErrorInfoList);

				writer.WriteEndElement();	// FileType
				writer.WriteEndElement();	// Config

				// Close flushes the buffered output to disk.
				writer.Close();

				ret = true;
			}
            catch (IOException ex)
            {
                // IO errors are classified using the exception: CheckDiskFull(ex) selects code
                // 99999999, otherwise code 1 is used. ret stays false.
                if (util.CheckDiskFull(ex))
                {
                    ErrorInfoList.Add(new ErrorInfo(string.Empty, ex.Message, "99999999", string.Empty, string.Empty));
                }
                else
                {
                    ErrorInfoList.Add(new ErrorInfo(string.Empty, ex.Message, "1", string.Empty, string.Empty));
                }
            }
			catch (Exception ex)
			{
                // Other exceptions check disk state again without the exception and return false
                // directly.
                if (util.CheckDiskFull())
                {
                    ErrorInfoList.Add(new ErrorInfo(string.Empty, ex.Message, "99999999", string.Empty, string.Empty));
                }
                else
                {
                    ErrorInfoList.Add(new ErrorInfo(ex));
                }
				return false;
			}

			return ret;
		}

        //<summary>write file information of user setting file</summary>
        public bool WriteFile(DataSet FileList, ref ErrorList ErrorInfoList)
        {
            // Saves edited file rows. It reads the user's stored file, removes every stored row
            // whose File equals any incoming File, merges the incoming rows and rewrites the file
            // through WriteUser. Example: stored rows A and B with incoming edited B give A plus
            // the new B.
            bool ret = false;

            // Typed empty sets from the embedded schemas, so the stored rows and the merged
            // incoming rows share one column layout.
            DataSet dsDwUserData = CreateUserList();
            DataSet dsDwFileData = CreateFileList();

            // Normalizes the caller's rows in place before they are merged.
            SetDataSetDbNullToEmpty(FileList);
            
            try
            {
                License licClass = new License();
                string licFCCode = string.Empty;
                string licErrMsg = string.Empty;
                if (!licClass.IsActivateFunctionCheck(License.FunctionMode.JxClient, out licFCCode, out licErrMsg))
                {
                    ErrorInfoList.Add(new ErrorInfo("License", licErrMsg, licFCCode, string.Empty, string.Empty));
                    return false;
                }

                // Nothing to write: returns false and adds no error entry.
                if (FileList.Tables[0].Rows.Count < 1) 
                {
                    return false;
                }
				// The target user is taken from the first incoming row, and all incoming rows are
				// written into that user's file whatever their own User values. The stored file is
				// read with plain ReadUser, so it is neither schema-checked nor validated.
				string USER = FileList.Tables[0].Rows[0]["User"].ToString();

                // 投入装置情報を読込
                if(!ReadUser(USER, dsDwUserData, dsDwFileData, ref ErrorInfoList))
                {
                    return false;
                }

                // 先に投入装置情報内の該当ファイル情報をすべて削除する。
                DataTable dtbOverwriteFilelist = FileList.Tables[0];
                DataTable dtbUserFilelist = dsDwFileData.Tables[0];
                // Matching is by File only, across directions, so an incoming row replaces a
                // stored row of the same name even if its SendOrReceive differs. The inner loop
                // runs backwards because deleting a freshly read row removes it immediately and
                // shifts later indexes.
                for (int i = 0; i < dtbOverwriteFilelist.Rows.Count; i++)
                {
                    for (int j = dtbUserFilelist.Rows.Count - 1; j > -1; j--)
                    {
                        if (dtbUserFilelist.Rows[j]["FILE"].Equals(dtbOverwriteFilelist.Rows[i]["FILE"]))
                        {
                            dtbUserFilelist.Rows[j].Delete();
                        }
                    }
                }
                // マージする。
				dsDwFileData.Merge(FileList);
                // ファイルを書込
                if (!WriteUser(dsDwUserData, dsDwFileData, ref ErrorInfoList))
                {
                    ret = false;
                }
                else
                {
                    ret = true;
                }
                
                
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
                return false;
            }

            return ret;
        }

        /// <summary>
        /// Removes every file row named deleteFile from the user's stored file and rewrites the
        /// file, using the caller's UserData for the user header. A name that belongs to a
        /// BoxReceive row is never removed; the file is then rewritten with its rows unchanged.
        /// </summary>
        public bool DeleteFile(DataSet UserData, string deleteFile, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            DataSet dsDwUserData = CreateUserList();
            DataSet dsDwFileData = CreateFileList();
            bool isBoxFile = false;

            // The user from the caller's first row chooses the file that is read and, through
            // WriteUser, the file that is written. ReadUser runs outside the try block, handles
            // its own exceptions and returns false, which ends this method.
            string USER = UserData.Tables[0].Rows[0]["User"].ToString();

            // 投入装置情報を読込
            if (!ReadUser(USER, dsDwUserData, dsDwFileData, ref ErrorInfoList))
            {
                return false;
            }

            try
            {
                DataTable dtbUserFilelist = dsDwFileData.Tables[0];
                
                // 受信繰返しタブで削除指定された場合は、login.xmlから受信繰返しタブの情報を削除する
                for (int j = 0; j < dtbUserFilelist.Rows.Count; j++)
                {
                    // First pass only decides whether deleteFile names a box row. File and
                    // direction are compared exactly, and the break stops at the first match.
                    if (dtbUserFilelist.Rows[j]["File"].Equals(deleteFile)
                        && dtbUserFilelist.Rows[j]["SendOrReceive"].Equals(SEND_OR_RECEIVE_BOX))
                    {
                        isBoxFile = true;
                        break;
                    }
                }

                // Deletes every row with that name, whatever its direction. Backwards iteration
                // keeps indexes valid while rows are removed, and the file is rewritten even if
                // nothing matched.
                if (!isBoxFile)
                {
                    // 検索ファイルの条件作成
                    for (int j = dtbUserFilelist.Rows.Count - 1; j > -1; j--)
                    {
                        if (dtbUserFilelist.Rows[j]["File"].Equals(deleteFile))
                        {
                            dtbUserFilelist.Rows[j].Delete();
                        }
                    }
                }

                // ファイルを書込
                if (!WriteUser(UserData, dsDwFileData, ref ErrorInfoList))
                {
                    ret = false;
                }
                else
                {
                    ret = true;
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return ret;
        }
        #endregion

		#region Validate

        //<summary>check user information</summary>
        private bool Validate(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList)
        {
			// Runs every check in a fixed order without stopping at a failing one, so
			// ErrorInfoList collects all problems; the result is false if any check reported one.
			// Later checks can overwrite the ErrorCode and ErrorDescription an earlier check
			// stamped on a row, so a row shows its last failure. CheckContradiction can also fill
			// an empty client certificate type in the row itself, so validation may change the
			// data it checks.
			bool ret = true;
			// Required-field checks come first. Many later format checks accept an empty value and
			// rely on them to report it. The duplicate checks compare rows with each other, which
			// matters when several users' rows are validated together as ReadAllUser does.
			try
			{
				// 必須入力漏れのエラー
                if (!CheckUserIndispensability(UserList, ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckFileIndispensability(FileList, ErrorInfoList))
                {
                    ret = false;
                }
				// 重複のエラー
                if (!CheckUserName(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckFileName(FileList, ref ErrorInfoList))
                {
                    ret = false;
                }
				// 矛盾のエラー
                if (!CheckContradiction(UserList, FileList, ref ErrorInfoList))
                {
                    ret = false;
                }

                if (!CheckJXCUniqueKey(FileList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckURIUniqueKey(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
				// 形式チェックエラー
                if (!CheckUriFormat(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckFileNameFormat(UserList, FileList, ref ErrorInfoList))
                {
                    ret = false;
                }
				// 禁止文字エラー
                if (!CheckUsingProhibitedCharacters(UserList, FileList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckUsingProhibitedCharactersOnUri(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckUsingProhibitedCharactersOnSpecification(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckUsingProhibitedCharactersOnBasicAuthorization(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                // 数値チェック
                if (!CheckNumericUser(UserList, ref ErrorInfoList))
                {
                    ret = false;
                }
                if (!CheckNumericFile(FileList, ref ErrorInfoList))
                {
                    ret = false;
                }
			}
			catch(Exception ex)
			{
				// An exception escaping a check is recorded, and ret keeps the value reached so
				// far.
				ErrorInfoList.Add(new ErrorInfo(ex));
			}

			return ret;
		}

        /// <summary>
        /// Validates everything but reports only the errors concerning one user and file: those
        /// whose UserName is empty or equals UserKey and whose FileName is empty or equals FileKey.
        /// The caller's list is cleared first. The return value comes from the full validation, so
        /// it can be false while the filtered list is empty. Example: UserKey A and FileKey F1 keep
        /// A's user-level errors and A/F1 errors, and drop those for user B or for A/F2.
        /// </summary>
        public bool Validate(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList , string UserKey , string FileKey)
		{
			bool ret = true;

			ErrorInfoList.Clear();

			ErrorList ErrList = new ErrorList();

			// Messages follow whatever _ItemErrOutput currently holds; this method does not change
			// the flag.
			ret = this.Validate(UserList, FileList, ref ErrList);

			// 指定されたキーを元にエラーを判定する。
			IEnumerable<ErrorInfo> errors = ErrList.Where(c => (c.UserName.Equals(string.Empty) || c.UserName.Equals(UserKey))
				&& (c.FileName.Equals(string.Empty) || c.FileName.Equals(FileKey)));

			// The Where query is evaluated lazily here, after ErrList is complete.
			foreach(ErrorInfo error in errors)
			{
				ErrorInfoList.Add(error);
			}

			return ret;
		}
        #endregion

        #region 作業用データ作成メソッド

        /// <summary>
        /// Empty DataSet whose tables come from the embedded UserList.xsd; ReadUserData or Merge
        /// fills it.
        /// </summary>
        public static DataSet CreateUserList()
        {
            return CreateDataSetWithResourceSchema("UserList.xsd");
        }

        /// <summary>
        /// Empty DataSet whose tables come from the embedded FileList.xsd; ReadFileData,
        /// ReadUserFileData or Merge fills it.
        /// </summary>
        public static DataSet CreateFileList()
        {
            return CreateDataSetWithResourceSchema("FileList.xsd");
        }

        #endregion

        #region validate member

        /// <summary>
        /// Reports user names that repeat case-insensitively across rows. Each later row j is
        /// compared with row i, and a pair counts only when row j's User value also differs from
        /// its UserXMLFile value. Every pair adds two entries, one per name, and only row i is
        /// stamped. Rows Alpha, ALPHA and alpha give pairs (0,1), (0,2) and (1,2): six entries,
        /// with rows 0 and 1 stamped.
        /// </summary>
        private bool CheckUserName(DataSet UserData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
			string PreUserName = "";
			string strMessage = "";

            try
            {
                DataTable dtbCheckUserName = UserData.Tables[0];
                for (int i = 0; i < dtbCheckUserName.Rows.Count; i++)
                {
					rowHasError = false;
                    PreUserName = dtbCheckUserName.Rows[i]["User"].ToString();

                    for (int j = i + 1; j < dtbCheckUserName.Rows.Count; j++)
                    {
                        if ((PreUserName.ToUpper().Equals(dtbCheckUserName.Rows[j]["User"].ToString().ToUpper()))
                            && (!dtbCheckUserName.Rows[j]["User"].ToString().Equals(dtbCheckUserName.Rows[j]["UserXMLFile"].ToString())))
                        {
                            //エラー
                            util.MessageID = "10201002";
                            // The message is built directly from util rather than through
                            // GetErrorMessages, so the name is included whatever _ItemErrOutput
                            // holds.
                            strMessage = util.GetFixedMessage() + util.GetVariableMessage(new string[] { PreUserName });
							// Both entries share the message and the element list {User}; only the
							// user name differs, so each of the two rows can be located.
							ErrorInfo error1 = new ErrorInfo("User", strMessage, util.MessageID, PreUserName, "" , new string[]{"User"});
							ErrorInfoList.Add(error1);
							ErrorInfo error2 = new ErrorInfo("User", strMessage, util.MessageID, dtbCheckUserName.Rows[j]["User"].ToString(), "", new string[] { "User" });
							ErrorInfoList.Add(error2);
                            
                            CheckError = true;
							rowHasError = true;
                        }
                    }
					
					if(rowHasError)
					{
						// Row i carries the last MessageID and message set in its inner loop.
						dtbCheckUserName.Rows[i]["Status"] = "false";
						dtbCheckUserName.Rows[i]["ErrorCode"] = util.MessageID;
						dtbCheckUserName.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }

            return ret;
        }

        /// <summary>
        /// Each user row must have non-empty User, HostURL, UserURI, UserSpecification, SelfURI and
        /// SelfSpecification. Each empty field adds one entry naming the field without its JXC_
        /// prefix, e.g. JXC_HostURL becomes HostURL. A row missing three fields gets three entries
        /// and is stamped with the last one.
        /// </summary>
        private bool CheckUserIndispensability(DataSet UserData, ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string UserNameForCheck = string.Empty;
            string ColumnPath = string.Empty;
            string strMessage = string.Empty;
            string[] ElementList = { "User", "JXC_HostURL", "JXC_UserURI", "JXC_UserSpecification"
                                       , "JXC_SelfURI", "JXC_SelfSpecification"};

            try
            {
                DataTable dtbUserSetting = UserData.Tables[0];
                // 読込む装置情報件分処理する
                for (int i = 0; i < dtbUserSetting.Rows.Count; i++)
                {
                    rowHasError = false;
                    UserNameForCheck = dtbUserSetting.Rows[i]["User"].ToString();
                    // 項目件分処理する
                    foreach (string str in ElementList)
                    {
                        // DBNull.ToString() returns an empty string, so a cell that was never set
                        // counts as empty.
                        if (dtbUserSetting.Rows[i][str].ToString().Equals(string.Empty))
                        {
                            // 対象項目が空白ならエラーにする
                            util.MessageID = "10201209";
                            // The field name is passed as variable text, so it appears in the
                            // message only while _ItemErrOutput is on.
                            strMessage = this.GetErrorMessages(str.Replace("JXC_" , string.Empty));
							ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, string.Empty, new string[] { str.Replace("JXC_", string.Empty) }));
                            CheckError = true;
                            rowHasError = true;
                        }
                    }

                    // Row stamp: Status 'false' plus the code and text of the last empty field
                    // found.
                    if (rowHasError)
                    {
                        dtbUserSetting.Rows[i]["Status"] = "false";
                        dtbUserSetting.Rows[i]["ErrorCode"] = util.MessageID;
                        dtbUserSetting.Rows[i]["ErrorDescription"] = strMessage;
                    }
                }
                // ret becomes true after the loop and is then cleared if any field was empty; an
                // exception before this point leaves it false.
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            // エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Reports rows sharing the same User and File. The comparison is exact and case-sensitive,
        /// unlike CheckUserName. Each later duplicate adds one entry for row i; three rows for
        /// Alpha/Orders give pairs (0,1), (0,2) and (1,2), three entries, with rows 0 and 1
        /// stamped. Direction is not part of the key, so a Send file and a Receive file with the
        /// same name conflict.
        /// </summary>
        private bool CheckFileName(DataSet FileList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string PreUserName = "";
            string PreFileName = "";
            string strMessage = "";
            try
            {
                DataTable dtbCheckFileName = FileList.Tables[0];
                for (int i = 0; i < dtbCheckFileName.Rows.Count; i++)
                {
                    rowHasError = false;
                    PreUserName = dtbCheckFileName.Rows[i]["User"].ToString();
                    PreFileName = dtbCheckFileName.Rows[i]["File"].ToString();

                    for (int j = i + 1; j < dtbCheckFileName.Rows.Count; j++)
                    {
                        if ((PreUserName.Equals(dtbCheckFileName.Rows[j]["User"]))
                            && (PreFileName.Equals(dtbCheckFileName.Rows[j]["File"])))
                        {
                            //エラー
                            util.MessageID = "10201003";
                            strMessage = util.GetFixedMessage() + util.GetVariableMessage(new string[] { PreUserName , PreFileName });

							ErrorInfo errorInfo = new ErrorInfo("File", strMessage, util.MessageID, PreUserName, PreFileName , new string[]{"File"});
							ErrorInfoList.Add(errorInfo);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

					if(rowHasError)
					{
						dtbCheckFileName.Rows[i]["Status"] = "false";
						dtbCheckFileName.Rows[i]["ErrorCode"] = util.MessageID;
						dtbCheckFileName.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Required fields for each file row depend on its SendOrReceive value. File and
        /// SendOrReceive are always required. FormatType, DocumentType and DataFileName are
        /// required for Send and Receive. The JXCReceive_ flags IsRetry, IsNoReceiveFile and
        /// IsMakeZeroByteFile are required for Receive, and their JXCBox_ versions for BoxReceive.
        /// An unknown direction value is checked only for File and SendOrReceive.
        /// </summary>
        private bool CheckFileIndispensability(DataSet FileList, ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string UserNameForCheck = string.Empty;
            string FileNameForCheck = string.Empty;
            string ColumnPath = string.Empty;
			string strMessage = string.Empty;
			string elementValue = string.Empty;
			string[] jxcSendReceiveElementList = { "JXC_FormatType"
												   , "JXC_DocumentType", "JXC_DataFileName" };

			string[] jxcReceiveElementList = { "IsRetry", "IsNoReceiveFile", "IsMakeZeroByteFile" };

			

            try
            {
                DataTable dtbFileData = FileList.Tables[0];
                for (int i = 0; i < dtbFileData.Rows.Count; i++)
                {
                    rowHasError = false;
                    UserNameForCheck = dtbFileData.Rows[i]["User"].ToString();
                    FileNameForCheck = dtbFileData.Rows[i]["File"].ToString();
					// ColumnPath names both the cell to read and the element reported.
					ColumnPath = "File";
					elementValue = dtbFileData.Rows[i][ColumnPath].ToString();
					// A missing File is reported even when the other fields are filled, so one row
					// can collect several entries.
					if (elementValue.Equals(string.Empty))
					{
						util.MessageID = "10201209";
						strMessage = this.GetErrorMessages(ColumnPath);
                        ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, FileNameForCheck, new string[] { ColumnPath }));
						CheckError = true;
						rowHasError = true;
					}

					ColumnPath = "SendOrReceive";
					elementValue = dtbFileData.Rows[i][ColumnPath].ToString();
					if (elementValue.Equals(string.Empty))
					{
						util.MessageID = "10201209";
						strMessage = this.GetErrorMessages(ColumnPath);
						ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck , FileNameForCheck, new string[] { ColumnPath.Replace("JXC_" , string.Empty) }));
						CheckError = true;
						rowHasError = true;
					}

					/** 個別要素 **/
					if(elementValue.Equals(SEND_OR_RECEIVE_RECEIVE)
						|| elementValue.Equals(SEND_OR_RECEIVE_SEND))
					{
						// elementValue still holds the SendOrReceive value read just above, so
						// this branch depends on that assignment order; matching is
						// case-sensitive.
						foreach(string el in jxcSendReceiveElementList)
						{
							elementValue = dtbFileData.Rows[i][el].ToString();
							if (elementValue.Equals(string.Empty))
							{
								util.MessageID = "10201209";
								strMessage = this.GetErrorMessages(el.Replace("JXC_", string.Empty));
								ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck , FileNameForCheck, new string[] { el.Replace("JXC_" ,string.Empty) }));
								CheckError = true;
								rowHasError = true;
							}
						}
					}

					// Receive rows additionally need their three no-receive-file flags.
					if(dtbFileData.Rows[i]["SendOrReceive"].ToString().Equals(SEND_OR_RECEIVE_RECEIVE))
					{
						foreach(string el in jxcReceiveElementList)
						{
							// Column names are built by prefix, e.g. IsRetry is read from
							// JXCReceive_IsRetry, while the element reported is the bare flag
							// name.
							elementValue = dtbFileData.Rows[i]["JXCReceive_" + el].ToString();
							if (elementValue.Equals(string.Empty))
							{
								util.MessageID = "10201209";
								strMessage = this.GetErrorMessages(el);
								ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, FileNameForCheck, new string[] { el.Replace("JXCReceive_" ,string.Empty) }));
								CheckError = true;
								rowHasError = true;
							}
						}
					}

                    // 一度に処理できる受信ファイル数
                    if (dtbFileData.Rows[i]["SendOrReceive"].ToString().Equals(SEND_OR_RECEIVE_BOX))
                    {
                        foreach (string el in jxcReceiveElementList)
                        {
                            // Same three flags under the JXCBox_ prefix. ReadFileData does not set
                            // them on Send and Receive rows, which is why they are required only
                            // for box rows.
                            elementValue = dtbFileData.Rows[i]["JXCBox_" + el].ToString();
                            if (elementValue.Equals(string.Empty))
                            {
                                util.MessageID = "10201209";
                                strMessage = this.GetErrorMessages(el);
                                ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, FileNameForCheck, new string[] { el }));
                                CheckError = true;
                                rowHasError = true;
                            }
                        }
                    }

					// Row stamp with the code and text of the last missing field.
					if(rowHasError)
					{
						dtbFileData.Rows[i]["Status"] = "false";
						dtbFileData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbFileData.Rows[i]["ErrorDescription"] = strMessage;
					}
				}
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            // エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Checks that related settings agree. For user rows: HTTP basic-auth credentials only when
        /// basic auth is on, proxy fields according to the proxy mode, and client certificate
        /// fields according to SSL and certificate type. For file rows: backup names per backup
        /// type on the send and receive sides, zero-byte file names, box duplicate handling and box
        /// receive-file mode. Every flag is compared with the exact string 'true', as
        /// ConvertBoolean produces.
        /// </summary>
        private bool CheckContradiction(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string strUserName = "";
            string strFile = "";
            string strPosition = "";
            string strMessage = "";

            try
            {
                DataTable dtbUserData = UserList.Tables[0];
                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
                    strUserName = dtbUserData.Rows[i]["User"].ToString();
                    // Position text for user rows is 'User = <name>'. Any basic-auth value other
                    // than exactly 'true', including empty, counts as off, and then HttpUser and
                    // HttpPassword must both be empty.
                    strPosition = "User = " + strUserName;
					rowHasError = false;

                    //「相手装置が「基本認証を必要としない」に指定されている場合
                    if (!dtbUserData.Rows[i]["JXC_IsHttpBasicCertification"].ToString().Equals("true"))
                    {
                        //「相手装置のHTTPに対応を装置で送信を行うとき基本認証ユーザ名」を入力していれば矛盾エラー
                        if (!dtbUserData.Rows[i]["JXC_HttpUser"].ToString().Equals(""))
                        {
                            util.MessageID = "10201101";
                            strMessage = util.GetFixedMessage();
							// The element reported is HttpUser without the JXC_ prefix, matching
							// the element name used in the XML.
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty , new string[]{"HttpUser"});
							ErrorInfoList.Add(error);
                            CheckError = true;
                        }

                        //「相手装置のHTTPに対応を装置で送信を行うとき基本認証パスワード」を入力していれば矛盾エラー
                        if (!dtbUserData.Rows[i]["JXC_HttpPassword"].ToString().Equals(""))
                        {
                            util.MessageID = "10201102";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty , new string[]{"HttpPassword"} );
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    //「プロキシ通信方法」に「PROXYサーバを利用」を選択した場合
                    if (dtbUserData.Rows[i]["JXC_ProxyMode"].ToString().Equals(PROXY_MODE_SETTING))
                    {
                        //「PROXYサーバ」に値が入っていなければ矛盾エラー
                        if (dtbUserData.Rows[i]["JXC_ProxyServer"].ToString().Equals(""))
                        {
                            // Under ProxySetting (compared case-sensitively here,
                            // case-insensitively in CheckUriFormat) a server is required. Under
                            // any other mode, such as None or DefaultProxy, server, proxy user and
                            // proxy password must all be empty, and each filled one adds its own
                            // entry.
                            util.MessageID = "10201103";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty, new string[]{ "ProxyServer"} );
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    else
                    {
                        //「PROXYサーバ」に値が入っていれば矛盾エラー
                        if (!dtbUserData.Rows[i]["JXC_ProxyServer"].ToString().Equals(""))
                        {
                            util.MessageID = "10201104";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty, new string[]{ "ProxyServer"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //「プロキシ基本認証ユーザ名」に値が入っていれば矛盾エラー
                        if (!dtbUserData.Rows[i]["JXC_ProxyUser"].ToString().Equals(""))
                        {
                            util.MessageID = "10201105";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty, new string[]{ "ProxyUser" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //「プロキシ基本認証パスワード」に値が入っていれば矛盾エラー
                        if (!dtbUserData.Rows[i]["JXC_ProxyPassword"].ToString().Equals(""))
                        {
                            util.MessageID = "10201106";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty, new string[]{"ProxyPassword"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    //相手装置がSSL通信(HTTPS通信)を行う場合をチェックする。



                    Func<bool, string, string> func_ClientCertificateType_Default
                        = (required, type) =>
                        {
                            // Fills a missing certificate type: when SSL is on and the type is
                            // empty, the PKCS12 entry of Common.ClientCertificateType is returned;
                            // otherwise the type is kept.
                            return required && string.Empty == type ? Common.ClientCertificateType[Common.ClientCertificateTypePKCS12File] : type;
                        };
                    Func<bool, string, string> func_ClientCertificateType
                        = (required, type) =>
                        {
                            // Returns an error ID only when SSL is off but a type is set; an empty
                            // string means the rule passed.
                            return !required ? string.Empty == type ? string.Empty : "10201133" : string.Empty;
                        };

                    Func<bool, string, string> func_SSLCertificationFileName
                        = (required, name) =>
                        {
                            // When a PKCS12 file is required, an empty file name yields one ID;
                            // when it is not required, a non-empty file name yields another.
                            // Example: SSL off with a file name set gives 10201108.
                            return required ? string.Empty == name ? "10201107" : string.Empty : string.Empty == name ? string.Empty : "10201108";
                        };

                    Func<bool, string, string> func_SSLCertificationPassword
                        = (optional, pass) =>
                        {
                            // The flag passed in is true when SSL is on with the PKCS12 type, and
                            // the password is then not checked here. Otherwise a non-empty
                            // password yields an error ID.
                            return optional ? string.Empty : string.Empty == pass ? string.Empty : "10201109";
                        };

                    // An empty ID means the rule passed and nothing is recorded. Otherwise the
                    // closure sets util.MessageID, builds the message, adds the entry and sets
                    // CheckError, rowHasError and strMessage of the enclosing method, since the
                    // lambda captures those locals. The null return only satisfies the Func
                    // signature.
                    Func<ErrorList, string, string[], object> AddError
                        = (l, n, t) =>
                        {
                            if (string.IsNullOrEmpty(n))
                            {
                                return null;
                            }
                            util.MessageID = n;
                            strMessage = util.GetFixedMessage();
                            ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, string.Empty, t);
                            l.Add(error);
                            CheckError = true;
                            rowHasError = true;
                            return null;
                        };

                    // Exact 'true' match, as ConvertBoolean and ElementReader produce it.
                    bool ssl_isSSLCertification
                        = string.Equals("true", dtbUserData.Rows[i]["JXC_IsSSLCertification"].ToString());
                    
                    string ssl_type;
                    // Example: SSL 'true' with type '' becomes the PKCS12 entry. The file name
                    // rule below then requires a certificate file name.
                    ssl_type = func_ClientCertificateType_Default(
                        string.Equals("true", dtbUserData.Rows[i]["JXC_IsSSLCertification"].ToString())
                        , dtbUserData.Rows[i]["JXC_ClientCertificateType"].ToString());
                    // The defaulted type is written back into the row, so after validation a row
                    // with SSL on and no type carries the PKCS12 entry, and a later WriteUser
                    // would save it.
                    dtbUserData.Rows[i]["JXC_ClientCertificateType"] = ssl_type;


                    // The three rules are evaluated in order, and each failing rule adds its own
                    // entry through AddError.
                    AddError(ErrorInfoList, func_ClientCertificateType(ssl_isSSLCertification, ssl_type)
                        , new string[] { "ClientCertificateType" });
                    // The certificate file is required only when SSL is on and the type equals the
                    // PKCS12 entry. With any other type a non-empty file name is an error.
                    AddError(ErrorInfoList, func_SSLCertificationFileName(ssl_isSSLCertification && ssl_type.Equals(Common.ClientCertificateType[Common.ClientCertificateTypePKCS12File])
                        , dtbUserData.Rows[i]["JXC_SSLCertificationFileName"].ToString())
                        , new string[] { "SSLCertificationFileName" });

                    AddError(ErrorInfoList, func_SSLCertificationPassword(ssl_isSSLCertification && ssl_type.Equals(Common.ClientCertificateType[Common.ClientCertificateTypePKCS12File])
                        , dtbUserData.Rows[i]["JXC_SSLCertificationPassword"].ToString())
                        , new string[] { "SSLCertificationPassword" });


					// Stamps the row once, after all its rules. Status becomes 'false', and
					// ErrorCode and ErrorDescription take util.MessageID and strMessage from the
					// last failing rule, so a row with two failures shows only the second.
					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }

                // File rows are checked independently of the user rows above; each row resets
                // rowHasError.
                DataTable dtbFileData = FileList.Tables[0];
                for (int i = 0; i < dtbFileData.Rows.Count; i++)
                {
                    strUserName = dtbFileData.Rows[i]["User"].ToString();
                    strFile = dtbFileData.Rows[i]["File"].ToString();
                    // Position text for file rows uses a full-width colon between user and file,
                    // while other checks use an ASCII colon.
                    strPosition = "User = " + strUserName + "：File = " + strFile;
					rowHasError = false;

                    //ファイルデータ登録前バックアップ(送信時)を「バックアップする」に設定して場合
                    if (dtbFileData.Rows[i]["JXCSend_IsDataBackup"].ToString().Equals("true"))
                    {
                        //「バックアップファイル名」が未指定であれば矛盾エラー
                        if (dtbFileData.Rows[i]["JXCSend_BackupFileNameType"].ToString().Equals(""))
                        {
                            // Send-side backup: with IsDataBackup 'true', BackupFileNameType is
                            // required and the switch demands the fields of that type; a type
                            // outside the three constants adds nothing more.
                            util.MessageID = "10201110";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "BackupFileNameType" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        // ファイル名タイプ
                        switch (dtbFileData.Rows[i]["JXCSend_BackupFileNameType"].ToString())
                        {
                            // 任意
                            case BACKUP_TYPE_A:
                                //「バックアップフォルダパス」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCSend_BackupFileName"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201111";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"BackupFileName"});
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                            // 時刻付
                            case BACKUP_TYPE_B:
                                //「バックアップフォルダパス」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCSend_SaveFolderName"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201112";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"SaveFolderName"});
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }

                                //「拡張子」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCSend_Extension"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201113";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"Extension"});
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                            // 自動生成
                            case BACKUP_TYPE_C:
                                //「拡張子」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCSend_Extension"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201114";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{ "Extension"} );
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                        }
                    }
                    else
                    {
                        //ファイルデータ登録前バックアップ(送信時)を「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCSend_BackupFileName"].ToString().Equals(""))
                        {
                            // With send backup off, BackupFileName, SaveFolderName and Extension
                            // must all be empty; each filled one adds an entry.
                            util.MessageID = "10201115";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{ "BackupFileName"} );
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //バックアップフォルダパス(送信時)を「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCSend_SaveFolderName"].ToString().Equals(""))
                        {
                            util.MessageID = "10201116";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{ "SaveFolderName" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //バックアップ拡張子(送信時)を「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCSend_Extension"].ToString().Equals(""))
                        {
                            util.MessageID = "10201117";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"Extension"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    //ファイルデータ登録前バックアップ(受信時)を「バックアップする」に設定して場合
                    if (dtbFileData.Rows[i]["JXCReceive_IsDataBackup"].ToString().Equals("true"))
                    {
                        //「バックアップファイル名」が未指定であれば矛盾エラー
                        if (dtbFileData.Rows[i]["JXCReceive_BackupFileNameType"].ToString().Equals(""))
                        {
                            // Receive-side backup repeats the send rules with its own IDs, except
                            // that TypeB requires only SaveFolderName here, not Extension. With
                            // backup off, all three names must again be empty.
                            util.MessageID = "10201118";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"BackupFileNameType"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }

                        // ファイル名タイプ
                        switch (dtbFileData.Rows[i]["JXCReceive_BackupFileNameType"].ToString())
                        {
                            // 任意
                            case BACKUP_TYPE_A:
                                //「バックアップフォルダパス」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCReceive_BackupFileName"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201119";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "BackupFileName" });
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                            // 時刻付
                            case BACKUP_TYPE_B:
                                //「バックアップフォルダパス」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCReceive_SaveFolderName"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201120";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"SaveFolderName"});
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                            // 自動生成
                            case BACKUP_TYPE_C:
                                //「拡張子」が未指定であれば矛盾エラー
                                if (dtbFileData.Rows[i]["JXCReceive_Extension"].ToString().Equals(""))
                                {
                                    util.MessageID = "10201122";
                                    strMessage = util.GetFixedMessage();
									ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{ "Extension" });
									ErrorInfoList.Add(error);
                                    CheckError = true;
									rowHasError = true;
                                }
                                break;
                        }
                    }
                    else
                    {
                        //「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCReceive_BackupFileName"].ToString().Equals(""))
                        {
                            util.MessageID = "10201123";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "BackupFileName" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCReceive_SaveFolderName"].ToString().Equals(""))
                        {
                            util.MessageID = "10201124";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"SaveFolderName"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                        //「バックアップしない」で値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCReceive_Extension"].ToString().Equals(""))
                        {
                            util.MessageID = "10201125";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "Extension" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    //データ受信完了確認ファイルを作成する(BOX受信)を「作成しない」に設定して場合
                    if (dtbFileData.Rows[i]["JXCReceive_IsMakeZeroByteFile"].ToString().Equals("true"))
                    {
                        //「0バイトファイル名」に値が入っていれば矛盾エラー
                        if (dtbFileData.Rows[i]["JXCReceive_ZeroByteFileName"].ToString().Equals(""))
                        {
                            // Receive zero-byte rule: with IsMakeZeroByteFile 'true' a
                            // ZeroByteFileName is required, and with any other value it must be
                            // empty. The box variant below uses the same two IDs.
                            util.MessageID = "10201130";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"ZeroByteFileName"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    else
                    {
                        //「0バイトファイル名」に値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCReceive_ZeroByteFileName"].ToString().Equals(""))
                        {
                            util.MessageID = "10201131";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "ZeroByteFileName" });
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    //受信処理リトライ完了確認ファイル（Box受信）適用を「適用する」に設定して場合
                    if (dtbFileData.Rows[i]["JXCBox_IsAppliedDeleteDuplicated"].ToString().Equals("true"))
                    {
                        // データ重複時処置採否を指定しない場合
                        if (dtbFileData.Rows[i]["JXCBox_IsDeleteDuplicated"].ToString().Equals(""))
                        {
                            // Box duplicate rule: IsAppliedDeleteDuplicated 'true' requires
                            // IsDeleteDuplicated, and otherwise IsDeleteDuplicated must be empty.
                            // Send and Receive rows read by ReadFileData leave both box columns
                            // unset, so they pass through the else branch.
                            util.MessageID = "10201126";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"IsDeleteDuplicated"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    else
                    {
                        // データ重複時処置採否を指定した場合
                        if (!dtbFileData.Rows[i]["JXCBox_IsDeleteDuplicated"].ToString().Equals(""))
                        {
                            util.MessageID = "10201127";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{ "IsDeleteDuplicated"} );
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    //受信ファイルのまとめ作成(BOX受信)適用を「適用する」に設定して場合
                    if (dtbFileData.Rows[i]["JXCBox_IsAppliedAllReceiveFile"].ToString().Equals("true"))
                    {
                        //「BOXでの受信ファイル作成 のまとめ作成(BOX)」を選択していない場合
                        if (dtbFileData.Rows[i]["JXCBox_MakeReceiveFileMode"].ToString().Equals(""))
                        {
                            // Box receive-file mode: IsAppliedAllReceiveFile 'true' requires
                            // MakeReceiveFileMode, and otherwise MakeReceiveFileMode must be
                            // empty.
                            util.MessageID = "10201128";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"MakeReceiveFileMode"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    else
                    {
                        //「BOXでの受信ファイル作成 のまとめ作成(BOX)」を選択した場合
                        if (!dtbFileData.Rows[i]["JXCBox_MakeReceiveFileMode"].ToString().Equals(""))
                        {
                            util.MessageID = "10201129";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"MakeReceiveFileMode"});
							ErrorInfoList.Add(error);
							rowHasError = true;
                            CheckError = true;
                        }
                    }

                    //0byteファイルを作成する(Box受信)を「作成しない」に設定して場合
                    if (dtbFileData.Rows[i]["JXCBox_IsMakeZeroByteFile"].ToString().Equals("true"))
                    {
                        //「0バイトファイル名」に値が入っていれば矛盾エラー
                        if (dtbFileData.Rows[i]["JXCBox_ZeroByteFileName"].ToString().Equals(""))
                        {
                            // Box zero-byte rule, with the same shape and IDs as the receive one
                            // above.
                            util.MessageID = "10201130";
                            strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile , new string[]{"ZeroByteFileName"});
							ErrorInfoList.Add(error);
                            CheckError = true;
							rowHasError = true;
                        }
                    }
                    else
                    {
                        //「0バイトファイル名」に値が入っていれば矛盾エラー
                        if (!dtbFileData.Rows[i]["JXCBox_ZeroByteFileName"].ToString().Equals(""))
						{
							util.MessageID = "10201131";
							strMessage = util.GetFixedMessage();
							ErrorInfo error = new ErrorInfo(strPosition, strMessage, util.MessageID, strUserName, strFile, new string[] { "ZeroByteFileName" });
							ErrorInfoList.Add(error);
							CheckError = true;
							rowHasError = true;
						}
                    }

					if(rowHasError)
					{
						dtbFileData.Rows[i]["Status"] = "false";
						dtbFileData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbFileData.Rows[i]["ErrorDescription"] = strMessage;
					}
				}
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Among rows whose Protcol is exactly 'JXC', the combination of User, SendOrReceive,
        /// FormatType and DocumentType must be unique. Each later row j with the same four values
        /// adds one entry naming row j's file, and row i is stamped. Example: Send files F1 and F2
        /// of user Alpha, both with format X and document Y, give one entry naming F2, stamped on
        /// F1's row.
        /// </summary>
        private bool CheckJXCUniqueKey(DataSet FileList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string PreUserName = "";
            string PreSendOrReceive = "";
            string PreFileName = string.Empty;
            string strMessage = "";
            string PreJxcFormatType = "";
            string PreJxcDocumentType = "";
            try
            {
                DataTable dtbUserJXC = FileList.Tables[0];
                for (int i = 0; i < dtbUserJXC.Rows.Count; i++)
                {
					rowHasError = false;

                    // Rows with another protocol value are not taken as the first row of a pair.
                    if (dtbUserJXC.Rows[i]["Protcol"].ToString().Equals("JXC"))
                    {
                        PreUserName = dtbUserJXC.Rows[i]["User"].ToString();
                        PreSendOrReceive = dtbUserJXC.Rows[i]["SendOrReceive"].ToString();
                        PreJxcFormatType = dtbUserJXC.Rows[i]["JXC_FormatType"].ToString();
                        PreJxcDocumentType = dtbUserJXC.Rows[i]["JXC_DocumentType"].ToString();

                        for (int j = i + 1; j < dtbUserJXC.Rows.Count; j++)
                        {
                            // All four values are compared exactly, including case.
                            if (PreUserName.Equals(dtbUserJXC.Rows[j]["User"].ToString())
                                && (PreSendOrReceive.Equals(dtbUserJXC.Rows[j]["SendOrReceive"].ToString()))
                                && (PreJxcFormatType.Equals(dtbUserJXC.Rows[j]["JXC_FormatType"].ToString()))
                                && (PreJxcDocumentType.Equals(dtbUserJXC.Rows[j]["JXC_DocumentType"].ToString())))
                            {
                                PreFileName = dtbUserJXC.Rows[j]["File"].ToString();
                                //エラー
                                util.MessageID = "10201005";
                                strMessage = util.GetFixedMessage() + util.GetVariableMessage(new string[] { PreUserName, PreSendOrReceive, PreJxcFormatType, PreJxcDocumentType });
								ErrorInfo errorInfo = new ErrorInfo("User", strMessage, util.MessageID, PreUserName, PreFileName, new string[] { "User" , "SendOrReceive" , "FormatType" , "DocumentType" });
								ErrorInfoList.Add(errorInfo);
                                CheckError = true;
								rowHasError = true;
                            }
                        }
                    }

					if(rowHasError)
					{
						dtbUserJXC.Rows[i]["Status"] = "false";
						dtbUserJXC.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserJXC.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// Two different users must not share all four of UserURI, UserSpecification, SelfURI and
        /// SelfSpecification. Row i is compared with every row j in both directions. An entry is
        /// added only when ErrorInfoList holds no entry yet for user i's name, so each user gets
        /// this error at most once, and not at all if an earlier check already reported that user.
        /// </summary>
        private bool CheckURIUniqueKey(DataSet UserList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string PreMessage = "";
            string UserName = "";
            string UserURI = "";
            string UserSpecification = "";
            string SelfURI = "";
            string SelfSpecification = "";
            string strMessage = "";

            try
            {
                DataTable dtbCheckURI = UserList.Tables[0];
                for (int i = 0; i < dtbCheckURI.Rows.Count; i++)
                {
                    UserName = dtbCheckURI.Rows[i]["User"].ToString();
                    UserURI = dtbCheckURI.Rows[i]["JXC_UserURI"].ToString();
                    UserSpecification = dtbCheckURI.Rows[i]["JXC_UserSpecification"].ToString();
                    SelfURI = dtbCheckURI.Rows[i]["JXC_SelfURI"].ToString();
                    SelfSpecification = dtbCheckURI.Rows[i]["JXC_SelfSpecification"].ToString();
					for (int j = 0; j < dtbCheckURI.Rows.Count; j++)
					{
						rowHasError = false;
						// The !UserName.Equals test skips the row compared with itself and any row
						// of the same user; all four values must then match exactly.
						if (!UserName.Equals(dtbCheckURI.Rows[j]["User"].ToString())
							&& (UserURI.Equals(dtbCheckURI.Rows[j]["JXC_UserURI"].ToString()))
							&& (UserSpecification.Equals(dtbCheckURI.Rows[j]["JXC_UserSpecification"].ToString()))
							&& (SelfURI.Equals(dtbCheckURI.Rows[j]["JXC_SelfURI"].ToString()))
							&& (SelfSpecification.Equals(dtbCheckURI.Rows[j]["JXC_SelfSpecification"].ToString())))
						{
							//エラー
							bool errorForSame = false;

							// Scans all entries collected so far, from this check and earlier
							// ones, matching by UserName.
							for (int k = 0; k < ErrorInfoList.Count; k++)
							{
								if (UserName.Equals(ErrorInfoList[k].UserName))
								{
									errorForSame = true;
									break;
								}
							}

							if (!errorForSame)
							{
								PreMessage = dtbCheckURI.Rows[j]["User"].ToString();
								util.MessageID = "10201006";
								// The message names both users and the four shared values.
								strMessage = util.GetFixedMessage() + util.GetVariableMessage(new string[] { UserName, PreMessage, UserURI, UserSpecification, SelfURI, SelfSpecification });
								ErrorInfo error = new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { "UserURI", "UserSpecification", "SelfURI", "SelfSpecification" });
								ErrorInfoList.Add(error);
								CheckError = true;
								rowHasError = true;
							}
						}

						if (rowHasError)
						{
							dtbCheckURI.Rows[i]["Status"] = "false";
							dtbCheckURI.Rows[i]["ErrorCode"] = util.MessageID;
							dtbCheckURI.Rows[i]["ErrorDescription"] = strMessage;
						}
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        private bool CheckUriFormat(DataSet UserList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string UserName = string.Empty;
            string HostURL = string.Empty;
            string HostURLProxy = string.Empty;
            string PositionName = string.Empty;
            string strMessage = "";

            try
            {
                DataTable dtbUserData = UserList.Tables[0];

                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbUserData.Rows[i]["User"].ToString();

                    HostURL = dtbUserData.Rows[i]["JXC_HostURL"].ToString();
                    // IsUriCorrect returns true for '', so an empty HostURL is left to
                    // CheckUserIndispensability.
                    if (!IsUriCorrect(HostURL))
                    {
                        //エラー
                        util.MessageID = "10201007";
                        strMessage = this.GetErrorMessages(UserName, HostURL);

						ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName , string.Empty, new string[]{ "HostURL" }));
                        CheckError = true;
						rowHasError = true;
                    }

                    // Lower-casing both sides makes 'proxysetting' match here, unlike the exact
                    // comparison in CheckContradiction.
                    if (dtbUserData.Rows[i]["JXC_ProxyMode"].ToString().ToLower().Equals(PROXY_MODE_SETTING.ToLower()))
                    {
                        HostURL = dtbUserData.Rows[i]["JXC_ProxyServer"].ToString();

                        // The prefix lets a bare host:port value be parsed as a URI; the message
                        // still shows the value as entered.
                        if (!HostURL.Contains("://"))
                        {
                            HostURLProxy = string.Format("http://{0}", HostURL);
                        }
                        else
                        {
                            HostURLProxy = HostURL;
                        }

                        // An empty ProxyServer is skipped here; CheckContradiction reports it as
                        // missing under ProxySetting.
                        if (!HostURL.Equals(string.Empty) && !IsUriCorrect(HostURLProxy))
                        {
                            //エラー
                            util.MessageID = "10201008";
                            strMessage = this.GetErrorMessages(UserName, HostURL);

                            string[] elementArray = new string[] { "ProxyServer" };
							ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, elementArray));
                            CheckError = true;
							rowHasError = true;
                        }
                    }

					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// On user rows, the SSL certificate file name must not contain ProhibitedCharacters. On
        /// file rows, each path column is first checked with IsFileNameCorrect for invalid path and
        /// file-name characters and, only if that passes, with IsAbsoluteFileCorrect for an
        /// absolute form; empty values pass both helpers. DataFileName picks its ID by direction,
        /// while the other columns share IDs across send, receive and box.
        /// </summary>
        private bool CheckFileNameFormat(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
            bool rowHasError = false;
            string UserName = string.Empty;
            string FileName = string.Empty;
            string FilePath = string.Empty;
            string SendOrReceive = string.Empty;
            string PositionName = string.Empty;
            string strMessage = "";

            try
            {
                DataTable userData = UserList.Tables[0];

                for (int i = 0; i < userData.Rows.Count; i++)
                {
                    rowHasError = false;
                    UserName = userData.Rows[i]["User"].ToString();

                    PositionName = string.Format("User = {0}", UserName);
                    FilePath = userData.Rows[i]["JXC_SSLCertificationFileName"].ToString();

                    // Only prohibited characters are tested for the certificate path; it is not
                    // required to be absolute.
                    if (containsProhibitedCharacters(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201010";
                        strMessage = this.GetErrorMessages(UserName, FilePath);
                        string[] elementArray = new string[] { "SSLCertificationFileName" };
						ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, string.Empty, elementArray));
                        CheckError = true;
						rowHasError = true;
                    }

					if(rowHasError)
					{
						userData.Rows[i]["Status"] = "false";
						userData.Rows[i]["ErrorCode"] = util.MessageID;
						userData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }

                DataTable fileData = FileList.Tables[0];

                for (int i = 0; i < fileData.Rows.Count; i++)
                {
					rowHasError = false;
					UserName = fileData.Rows[i]["User"].ToString();
                    FileName = fileData.Rows[i]["File"].ToString();

                    PositionName = string.Format("User = {0}:File = {1}", UserName, FileName);

                    SendOrReceive = fileData.Rows[i]["SendOrReceive"].ToString();
                    FilePath = fileData.Rows[i]["JXC_DataFileName"].ToString();

                    // Example: 'C:\data\in.csv' passes both helpers, while 'data\in.csv' has valid
                    // characters but is not absolute and gets the second-stage ID. Send uses one
                    // pair of IDs; Receive and every other direction use another.
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        if (SendOrReceive.ToLower().Equals(SEND_OR_RECEIVE_SEND.ToLower())) 
                        {
                            util.MessageID = "10201012";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, new string[] { "DataFileName" }));
                        }
                        else if (SendOrReceive.ToLower().Equals(SEND_OR_RECEIVE_RECEIVE.ToLower()))
                        {
                            util.MessageID = "10201014";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, new string[] { "DataFileName" }));
                        }
                        else 
                        {
                            util.MessageID = "10201014";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, new string[] { "DataFileName" }));
                        }
						CheckError = true;
						rowHasError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        if (SendOrReceive.ToLower().Equals(SEND_OR_RECEIVE_SEND.ToLower()))
                        {
                            util.MessageID = "10201020";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "DataFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                        }
                        else if (SendOrReceive.ToLower().Equals(SEND_OR_RECEIVE_RECEIVE.ToLower()))
                        {
                            util.MessageID = "10201022";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "DataFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                        }
                        else 
                        {
                            util.MessageID = "10201022";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "DataFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                        }

						CheckError = true;
						rowHasError = true;
                    }

                    // The receive-information file is checked only when set; the box version below
                    // follows the same pattern.
                    FilePath = fileData.Rows[i]["JXCReceive_ReceiveInformationFileName"].ToString();
                    if (!FilePath.Equals(string.Empty))
                    {
                        if (!IsFileNameCorrect(FilePath))
                        {
                            //エラー
                            util.MessageID = "10201013";
                            strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "ReceiveInformationFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
							CheckError = true;
							rowHasError = true;
                        }
                        else if (!IsAbsoluteFileCorrect(FilePath))
                        {
                            //エラー
                            util.MessageID = "10201021";
                            strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "ReceiveInformationFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
							CheckError = true;
							rowHasError = true;
                        }
                    }

                    // 受信完了通知ファイル（Box受信）
                    FilePath = fileData.Rows[i]["JXCBox_ReceiveInformationFileName"].ToString();
                    if (!FilePath.Equals(string.Empty))
                    {
                        if (!IsFileNameCorrect(FilePath))
                        {
                            //エラー
                            util.MessageID = "10201013";
                            strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "ReceiveInformationFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                            CheckError = true;
							rowHasError = true;
                        }
                        else if (!IsAbsoluteFileCorrect(FilePath))
                        {
                            //エラー
                            util.MessageID = "10201021";
                            strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                            string[] elementArray = new string[] { "ReceiveInformationFileName" };
                            ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    // Backup names, backup folders and zero-byte names are checked for the send,
                    // receive and box columns alike. Empty cells pass because both helpers accept
                    // an empty string.
                    FilePath = fileData.Rows[i]["JXCSend_BackupFileName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201015";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "BackupFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                        CheckError = true;
						rowHasError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201023";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "BackupFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    FilePath = fileData.Rows[i]["JXCReceive_BackupFileName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201015";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "BackupFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						rowHasError = true;
                        CheckError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201023";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "BackupFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						rowHasError = true;
                        CheckError = true;
                    }

                    FilePath = fileData.Rows[i]["JXCSend_SaveFolderName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201016";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "SaveFolderName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						rowHasError = true;
						CheckError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201024";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "SaveFolderName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    FilePath = fileData.Rows[i]["JXCReceive_SaveFolderName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201016";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "SaveFolderName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						rowHasError = true;
						CheckError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath) || !IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201024";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "SaveFolderName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    FilePath = fileData.Rows[i]["JXCBox_ZeroByteFileName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201018";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "ZeroByteFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201025";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "ZeroByteFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }
                    FilePath = fileData.Rows[i]["JXCReceive_ZeroByteFileName"].ToString();
                    if (!IsFileNameCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201018";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "ZeroByteFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }
                    else if (!IsAbsoluteFileCorrect(FilePath))
                    {
                        //エラー
                        util.MessageID = "10201025";
                        strMessage = strMessage = this.GetErrorMessages(UserName, FileName, FilePath);
                        string[] elementArray = new string[] { "ZeroByteFileName" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

					if(rowHasError)
					{
						fileData.Rows[i]["Status"] = "false";
						fileData.Rows[i]["ErrorCode"] = util.MessageID;
						fileData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// Name rules applied to each user name and each file name: no ProhibitedCharacters (so
        /// 'A/B' fails), no leading '-', no leading or trailing blanks and not all blanks, not
        /// 'BOX' in any letter case, and acceptance by Common.CheckBoxName. Each broken rule adds
        /// its own entry, so one name can produce several. File rows also need ASCII-only
        /// FormatType, DocumentType and CompressType, and send and receive extensions that pass
        /// containsProhibitedCharactersOnExtension.
        /// </summary>
        private bool CheckUsingProhibitedCharacters(DataSet UserList, DataSet FileList, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string UserName = string.Empty;
            string FileName = string.Empty;
            string ElementName = string.Empty;
            string PositionName = string.Empty;
            string strMessage = "";

            try
            {
                DataTable dtbUserData = UserList.Tables[0];
                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbUserData.Rows[i]["User"].ToString();
                    PositionName = string.Format("User = {0}", UserName);
                    //ユーザ名
                    if (containsProhibitedCharacters(UserName))
                    {
                        //エラー
                        util.MessageID = "10201009";
                        strMessage = this.GetErrorMessages(UserName);
                        string[] elementArray = new string[] { "User" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, string.Empty , elementArray));
                        CheckError = true;
						rowHasError = true;
                    }

                    //先頭がマイナス（-）
                    if (UserName.Trim(WhiteSpaceCollapse).Length > 0
                        && UserName.Trim(WhiteSpaceCollapse).Substring(0, 1).Equals("-"))
                    {
                        //エラー
                        util.MessageID = "10201009";
                        // The leading '-' test uses the trimmed value, so ' -a' fails here and
                        // again in the blank test below, giving two entries.
                        strMessage = this.GetErrorMessages(UserName);
                        string[] elementArray = new string[] { "User" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, string.Empty ,elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //先頭、末尾がブランクのみ
                    if ((UserName.Length > 0
                            && UserName.Trim(WhiteSpaceCollapse).Length < 1)
                        || UserName.Length > UserName.Trim(WhiteSpaceCollapse).Length)
                    {
                        //エラー
                        util.MessageID = "10201009";
                        // True for a non-empty name made only of blanks, or for one that trimming
                        // shortens. Example: 'Alpha ' has length 6 and trimmed length 5, so it
                        // fails.
                        strMessage = this.GetErrorMessages(UserName);
                        string[] elementArray = new string[] { "User" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, string.Empty , elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //大文字小文字の区別をしない"BOX"と同値の場合、許さない
                    if (UserName.Trim(WhiteSpaceCollapse).ToUpper().Equals("BOX")
                        || !Common.CheckBoxName(UserName, Common.BoxType.INPUT))
                    {
                        //エラー
                        util.MessageID = "10201009";
                        // 'BOX', 'box' or ' Box ' after trimming are refused, as is any name that
                        // Common.CheckBoxName rejects for INPUT.
                        strMessage = this.GetErrorMessages(UserName);
                        string[] elementArray = new string[] { "User" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, string.Empty ,elementArray));
						CheckError = true;
						rowHasError = true;
                    }

					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }

                DataTable dtbFileData = FileList.Tables[0];
                for (int i = 0; i < dtbFileData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbFileData.Rows[i]["User"].ToString();
                    FileName = dtbFileData.Rows[i]["File"].ToString();
                    PositionName = string.Format("User = {0}:File = {1}", UserName, FileName);
                    //ファイル名
                    if (containsProhibitedCharacters(FileName))
                    {
                        //エラー
                        util.MessageID = "10201011";
                        strMessage = this.GetErrorMessages(UserName, FileName);
                        string[] elementArray = new string[] { "File" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
                        CheckError = true;
						rowHasError = true;
                    }

                    //先頭がマイナス（-）
                    if (FileName.Trim(WhiteSpaceCollapse).Length > 0
                        && FileName.Trim(WhiteSpaceCollapse).Substring(0, 1).Equals("-"))
                    {
                        //エラー
                        util.MessageID = "10201011";
                        strMessage = this.GetErrorMessages(UserName, FileName);
                        string[] elementArray = new string[] { "File" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //先頭、末尾がブランクのみ
                    if ((FileName.Length > 0
                            && FileName.Trim(WhiteSpaceCollapse).Length < 1)
                        || FileName.Length > FileName.Trim(WhiteSpaceCollapse).Length)
                    {
                        //エラー
                        util.MessageID = "10201011";
                        strMessage = this.GetErrorMessages(UserName, FileName);
                        string[] elementArray = new string[] { "File" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }


                    //大文字小文字の区別をしない"BOX"と同値の場合、許さない
                    if (FileName.Trim(WhiteSpaceCollapse).ToUpper().Equals("BOX")
                        || !Common.CheckBoxName(FileName, Common.BoxType.INPUT))
                    {
                        //エラー
                        util.MessageID = "10201011";
                        strMessage = this.GetErrorMessages(UserName, FileName);
                        string[] elementArray = new string[] { "File" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }


                    //フォーマット形式
                    ElementName = dtbFileData.Rows[i]["JXC_FormatType"].ToString();
                    //全角文字のエラーチェック
                    if(containsAllCharacters(ElementName))
                    {
                        //エラー
                        util.MessageID = "10201060";
                        // containsAllCharacters returns true for any character outside ASCII, so
                        // full-width letters in the format type are refused.
                        strMessage = this.GetErrorMessages(UserName, FileName, ElementName);
                        string[] elementArray = new string[] { "FormatType" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //文書種類
                    ElementName = dtbFileData.Rows[i]["JXC_DocumentType"].ToString();
                    //全角文字のエラーチェック
                    if(containsAllCharacters(ElementName))
                    {
                        //エラー
                        util.MessageID = "10201061";
                        strMessage = this.GetErrorMessages(UserName, FileName, ElementName);
                        string[] elementArray = new string[] { "DocumentType" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //圧縮種類
                    ElementName = dtbFileData.Rows[i]["JXCSend_CompressType"].ToString();
                    //全角文字のエラーチェック
                    if(containsAllCharacters(ElementName))
                    {
                        //エラー
                        util.MessageID = "10201062";
                        strMessage = this.GetErrorMessages(UserName, FileName, ElementName);
                        string[] elementArray = new string[] { "CompressType" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //ファイルデータ登録前バックアップ(送信時)拡張子
                    ElementName = dtbFileData.Rows[i]["JXCSend_Extension"].ToString();
                    //禁止文字のエラーチェック
                    if(containsProhibitedCharactersOnExtension(ElementName))
                    {
                        //エラー
                        util.MessageID = "10201017";
                        strMessage = this.GetErrorMessages(UserName, FileName, ElementName);
                        // The send-side extension is reported under the element name ExtensionC,
                        // the receive side below under Extension.
                        string[] elementArray = new string[] { "ExtensionC" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }

                    //ファイルデータ登録前バックアップ(受信時)拡張子
                    ElementName = dtbFileData.Rows[i]["JXCReceive_Extension"].ToString();
                    //禁止文字のエラーチェック
                    if(containsProhibitedCharactersOnExtension(ElementName))
                    {
                        //エラー
                        util.MessageID = "10201017";
                        strMessage = this.GetErrorMessages(UserName, FileName, ElementName);
                        string[] elementArray = new string[] { "Extension" };
                        ErrorInfoList.Add(new ErrorInfo(PositionName, strMessage, util.MessageID, UserName, FileName, elementArray));
						CheckError = true;
						rowHasError = true;
                    }
					if(rowHasError)
					{
						dtbFileData.Rows[i]["Status"] = "false";
						dtbFileData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbFileData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// UserURI and SelfURI must contain only ASCII characters; each failing field adds an entry
        /// naming it without the JXC_ prefix.
        /// </summary>
        private bool CheckUsingProhibitedCharactersOnUri(DataSet UserData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string UserName = string.Empty;
            string ElementName = string.Empty;
            string ElementValue = string.Empty;
            string strMessage = "";

            try
            {
                DataTable dtbUserData = UserData.Tables[0];
                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbUserData.Rows[i]["User"].ToString();
                    ElementName = "JXC_UserURI";
                    ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                    if(containsProhibitedCharactersOnUri(ElementValue))
					{
						util.MessageID = "10201052";
						strMessage = strMessage = this.GetErrorMessages(UserName, ElementValue);
						ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
						CheckError = true;
						rowHasError = true;
					}

                    ElementName = "JXC_SelfURI";
                    ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                    if(containsProhibitedCharactersOnUri(ElementValue))
					{
						util.MessageID = "10201053";
						strMessage = strMessage = this.GetErrorMessages(UserName, ElementValue);
						ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
						CheckError = true;
						rowHasError = true;
					}

					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// UserSpecification and SelfSpecification must contain only ASCII characters, reported the
        /// same way as the URI check.
        /// </summary>
        private bool CheckUsingProhibitedCharactersOnSpecification(DataSet UserData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string UserName = string.Empty;
            string ElementName = string.Empty;
            string ElementValue = string.Empty;
            string strMessage = "";

            try
            {
                DataTable dtbUserData = UserData.Tables[0];
                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbUserData.Rows[i]["User"].ToString();
                    ElementName = "JXC_UserSpecification";
                    ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                    if(containsProhibitedCharactersOnSpecification(ElementValue))
					{
						util.MessageID = "10201054";
						strMessage = strMessage = this.GetErrorMessages(UserName, ElementValue);
						ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
						CheckError = true;
						rowHasError = true;
					}

                    ElementName = "JXC_SelfSpecification";
                    ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                    if(containsProhibitedCharactersOnSpecification(ElementValue))
					{
						util.MessageID = "10201055";
						strMessage = strMessage = this.GetErrorMessages(UserName, ElementValue);
						ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
						CheckError = true;
						rowHasError = true;
					}

					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// HTTP basic-auth user and password are checked for non-ASCII characters only when
        /// IsHttpBasicCertification parses as true through bool.TryParse, which also accepts
        /// 'True'. Proxy user and password are checked only when the mode equals ProxySetting
        /// exactly.
        /// </summary>
        private bool CheckUsingProhibitedCharactersOnBasicAuthorization(DataSet UserData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string UserName = string.Empty;
            string ElementName = string.Empty;
            string ElementValue = string.Empty;
            string strMessage = "";
            bool isHttpBasicCertification = false;
            try
            {
                DataTable dtbUserData = UserData.Tables[0];
                for (int i = 0; i < dtbUserData.Rows.Count; i++)
                {
					rowHasError = false;
                    UserName = dtbUserData.Rows[i]["User"].ToString();
                    // 基本認証を行う場合のみチェックする。
                    if( bool.TryParse(dtbUserData.Rows[i]["JXC_IsHttpBasicCertification"].ToString() , out isHttpBasicCertification)
                        && isHttpBasicCertification)
                    {
                        ElementName = "JXC_HttpUser";
                        ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                        if (containsProhibitedCharactersOnBasicAuthorization(ElementValue))
                        {
                            util.MessageID = "10201056";
                            strMessage = this.GetErrorMessages(UserName, ElementValue);
                            ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
                            CheckError = true;
							rowHasError = true;
                        }

                        ElementName = "JXC_HttpPassword";
                        ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                        if (containsProhibitedCharactersOnBasicAuthorization(ElementValue))
                        {
                            util.MessageID = "10201057";
                            strMessage = this.GetErrorMessages(UserName, ElementValue);
                            ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
                            CheckError = true;
							rowHasError = true;
                        }
                    }

                    if(dtbUserData.Rows[i]["JXC_ProxyMode"].ToString().Equals(PROXY_MODE_SETTING))
                    {
                        ElementName = "JXC_ProxyUser";
                        ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                        if(containsProhibitedCharactersOnBasicAuthorization(ElementValue))
                        {
                            util.MessageID = "10201058";
                            strMessage = this.GetErrorMessages(UserName, ElementValue);
                            ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
                            CheckError = true;
							rowHasError = true;
                        }

                        ElementName = "JXC_ProxyPassword";
                        ElementValue = dtbUserData.Rows[i][ElementName].ToString();
                        if(containsProhibitedCharactersOnBasicAuthorization(ElementValue))
                        {
                            util.MessageID = "10201059";
                            strMessage = this.GetErrorMessages(UserName, ElementValue);
                            ErrorInfoList.Add(new ErrorInfo(UserName, strMessage, util.MessageID, UserName, string.Empty, new string[] { ElementName.Replace("JXC_", string.Empty) }));
                            CheckError = true;
							rowHasError = true;
                        }
                    }

					if(rowHasError)
					{
						dtbUserData.Rows[i]["Status"] = "false";
						dtbUserData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbUserData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// The four retry settings must match ^[0-9]+$: at least one digit and nothing else, with
        /// no sign, space or decimal point and no upper bound. '10' and '007' pass, while '-1',
        /// '1.5' and '' fail. Each failing field adds an entry.
        /// </summary>
        private bool CheckNumericUser(DataSet UserData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
			string ColumnPath = string.Empty;
            string UserNameForCheck = string.Empty;
            string strMessage = string.Empty;
            string elementValue = string.Empty;

            string[] jxcSendReceiveElementList = { "JXC_NoFileRetryInterval", "JXC_NoFileRetryCount",
                                                     "JXC_ErrorRetryInterval", "JXC_ErrorRetryCount" };

            try
            {
                DataTable dtbFileData = UserData.Tables[0];

                for (int i = 0; i < dtbFileData.Rows.Count; i++)
                {
                    rowHasError = false;
                    UserNameForCheck = dtbFileData.Rows[i]["User"].ToString();

                    foreach (string el in jxcSendReceiveElementList)
                    {
                        // An unset cell's ToString is '', which fails the pattern, so a missing
                        // value is reported here as not numeric.
                        if (!Regex.Match(dtbFileData.Rows[i][el].ToString(), "^[0-9]+$").Success)
                        {
                            util.MessageID = "10201211";
                            strMessage = this.GetErrorMessages(el.Replace("JXC_", string.Empty));
                            ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, string.Empty, new string[] { el.Replace("JXC_" , string.Empty) }));
                            CheckError = true;
							rowHasError = true;
                        }
                    }

					//一件でもエラーが有ったらエラーと判定する。
					if(rowHasError)
					{
						dtbFileData.Rows[i]["Status"] = "false";
						dtbFileData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbFileData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            // エラーチェック結果
			if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// Receive rows need a digits-only JXCReceive_ReceiveCount and box rows a digits-only
        /// JXCBox_ReceiveCount. Send rows and unknown directions are not checked, and direction
        /// matching ignores case.
        /// </summary>
        private bool CheckNumericFile(DataSet FileData, ref ErrorList ErrorInfoList)
        {
            bool ret = false;
            bool CheckError = false;
			bool rowHasError = false;
            string ColumnPath = string.Empty;
            string UserNameForCheck = string.Empty;
            string FileNameForCheck = string.Empty;
            string strMessage = string.Empty;
            string elementValue = string.Empty;

			string argValue = "ReceiveCount";
            try
            {
                DataTable dtbFileData = FileData.Tables[0];

				// ID and message are the same for every failure, so they are prepared once before
				// the loop; the text depends on _ItemErrOutput at this moment.
				util.MessageID = "10201211";
				strMessage = this.GetErrorMessages(argValue);

                for (int i = 0; i < dtbFileData.Rows.Count; i++)
                {
                    rowHasError = false;
                    UserNameForCheck = dtbFileData.Rows[i]["User"].ToString();
                    FileNameForCheck = dtbFileData.Rows[i]["File"].ToString();

                    // 受信の場合
					if(dtbFileData.Rows[i]["SendOrReceive"].ToString().ToLower().Equals(SEND_OR_RECEIVE_RECEIVE.ToLower()))
					{
						// Column name built by prefix, e.g. JXCReceive_ReceiveCount for Receive
						// rows.
						if (!Regex.Match(dtbFileData.Rows[i]["JXCReceive_" + argValue].ToString(), "^[0-9]+$").Success)
						{
							ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, FileNameForCheck, new string[] { argValue }));
							CheckError = true;
							rowHasError = true;
						}
					}
					else if(dtbFileData.Rows[i]["SendOrReceive"].ToString().ToLower().Equals(SEND_OR_RECEIVE_BOX.ToLower()))
					{
						if (!Regex.Match(dtbFileData.Rows[i]["JXCBox_" + argValue].ToString(), "^[0-9]+$").Success)
						{
							ErrorInfoList.Add(new ErrorInfo(UserNameForCheck, strMessage, util.MessageID, UserNameForCheck, FileNameForCheck, new string[] { argValue }));
							CheckError = true;
							rowHasError = true;
						}
					}
                    
                    //一件でもエラーが有ったらエラーと判定する。
					if(rowHasError)
					{
						dtbFileData.Rows[i]["Status"] = "false";
						dtbFileData.Rows[i]["ErrorCode"] = util.MessageID;
						dtbFileData.Rows[i]["ErrorDescription"] = strMessage;
					}
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            //エラーチェック結果
            if (CheckError)
            {
                ret = false;
            }
            else
            {
                ret = true;
            }
            return ret;
        }
        #endregion

        #region XMLファイル読込共通メソッド, スキーマ定義読込み
        /// <summary>
        /// Builds a DataSet from an embedded XSD. ReadXmlSchema defines tables and columns only, so
        /// the set comes back without rows.
        /// </summary>
        private static DataSet CreateDataSetWithResourceSchema(string resourceSchemaName)
        {
            DataSet ds = new DataSet();
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources(resourceSchemaName));

            SetDataSetDbNullToEmpty(ds);
            return ds;
        }

        /// <summary>
        /// Replaces every DBNull cell of the first table with string.Empty, so later (string) casts
        /// and string comparisons work; other tables are left alone.
        /// </summary>
        private static void SetDataSetDbNullToEmpty(DataSet ds)
        {
            for (int i = 0; i < ds.Tables[0].Rows.Count; i++)
            {
                foreach (DataColumn dwCol in ds.Tables[0].Columns)
                {
                    // Equals(DBNull.Value) picks out cells that were never set, such as columns a
                    // reader did not assign.
                    if (ds.Tables[0].Rows[i][dwCol.ColumnName].Equals(DBNull.Value))
                    {
                        ds.Tables[0].Rows[i][dwCol.ColumnName] = string.Empty;
                    }
                }
            }
        }

        //<summary> 読み込んだxmlファイルから取得した値を変換 </summary>
        //<param name="strCheckValue">文字列</param>
        //<returns>string 「true」，「false」 </returns>
        private string ConvertBoolean(string strCheckValue)
        {
            // Maps 'true' in any letter case, or '1', to 'true'. Everything else, including '' and
            // ' true' with a space, becomes 'false', so callers trim first. A null argument throws
            // at ToUpper, and the callers' try blocks turn that into a failed read.
            string strValue = "false";
            if( strCheckValue.ToUpper().Equals("TRUE")
                || strCheckValue.Equals("1") )
                {
                        strValue = "true";
                }

            return strValue;
        }
        #endregion

		#region Read
        //<summary>
        //  read Config.xml File [FileType Element]
        //</summary>
		private bool ReadFileData(string strXMLFilePath, DataSet FileList, ErrorList ErrorInfoList)
        {
            // Appends file rows for one settings file to FileList in this order: JXCFileTypeSend
            // elements sorted by File, then one row per JXCFileTypeBoxReceive with File and
            // SendOrReceive both set to BoxReceive, then JXCFileTypeReceive elements sorted by
            // File. Every row copies the header values Protcol and User and the file path into
            // UserXMLFile, and starts with Status 'true' and empty error fields. A missing file
            // returns false with an entry naming the user.
            bool ret = false;
            
			DataTable dtbUserFilelist;
            DataRow drToFileList;
			string User = "";
			string Protcol = "";

			try
			{
                string USER = Path.GetFileNameWithoutExtension(strXMLFilePath);
                if (!(new FileInfo(strXMLFilePath).Exists))
                {
					util.MessageID = "10201051";
					// Built directly from util, so the user name appears regardless of
					// _ItemErrOutput.
					string err = util.GetFixedMessage() + util.GetVariableMessage(new string[] { USER });
					ErrorInfo errorInfo = new ErrorInfo(strXMLFilePath, err, util.MessageID, USER, string.Empty, new string[] { });
					ErrorInfoList.Add(errorInfo);
					return ret;
                }

				dtbUserFilelist = FileList.Tables[0];

                //1.config.xmlを探す。
                foreach (XElement dw in XElement.Load(strXMLFilePath).Elements("UserType"))
                {
                    // Header values come from the last UserType element; with none, Protcol and
                    // User stay ''. Values read with a bare cast and .Trim are required: a missing
                    // element casts to null, Trim throws, and the outer catch fails the whole read
                    // while rows already added stay in FileList. Values guarded by
                    // string.IsNullOrEmpty below are optional and become ''.
                    Protcol = ((string)dw.Element("Protcol")).Trim(WhiteSpaceCollapse);
                    User = ((string)dw.Element("User")).Trim(WhiteSpaceCollapse);
                }

                //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeSend>単位でファイル名称別に取得する。
                XElement xmlUserFileData = XElement.Load(strXMLFilePath);
                // The file is loaded a second time here. Sorting reads each element's File value,
                // so a send element without File throws at this point.
                foreach (XElement dw in xmlUserFileData.Elements("FileType").Elements("JXCFileTypeSend").OrderBy(c => c.Element("File").Value))
                {
                    drToFileList = dtbUserFilelist.NewRow();

                    //すでに読み込んである場合の為、ヘッダ部は上書き
                    drToFileList["Protcol"] = Protcol;
                    // Header values are copied into every file row, so each row identifies its
                    // user on its own, as CheckFileName and WriteFile need.
                    drToFileList["User"] = User;
                    drToFileList["UserXMLFile"] = strXMLFilePath;

                    drToFileList["File"] = ((string)dw.Element("File")).Trim(WhiteSpaceCollapse);
                    drToFileList["SendOrReceive"] = ((string)dw.Element("SendOrReceive")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_FormatType"] = ((string)dw.Element("FormatType")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_DocumentType"] = ((string)dw.Element("DocumentType")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_DataFileName"] = ((string)dw.Element("DataFileName")).Trim(WhiteSpaceCollapse);

                    drToFileList["JXCSend_CompressType"] = ((string)dw.Element("CompressType")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXCSend_IsRetryConnectionError"] = ConvertBoolean(((string)dw.Element("IsRetryConnectionError")).Trim(WhiteSpaceCollapse));
                    drToFileList["JXCSend_IsDeleteSendFile"] = ConvertBoolean(((string)dw.Element("IsDeleteSendFile")).Trim(WhiteSpaceCollapse));

                    // BackupType must exist; its children are all read through it.
                    drToFileList["JXCSend_IsDataBackup"] = ConvertBoolean(((string)dw.Element("BackupType").Element("IsDataBackup")).Trim(WhiteSpaceCollapse));

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileNameType")))
                    {
                        drToFileList["JXCSend_BackupFileNameType"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCSend_BackupFileNameType"] = ((string)dw.Element("BackupType").Element("BackupFileNameType")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileName")))
                    {
                        drToFileList["JXCSend_BackupFileName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCSend_BackupFileName"] = ((string)dw.Element("BackupType").Element("BackupFileName")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("SaveFolderName")))
                    {
                        drToFileList["JXCSend_SaveFolderName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCSend_SaveFolderName"] = ((string)dw.Element("BackupType").Element("SaveFolderName")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("Extension")))
                    {
                        drToFileList["JXCSend_Extension"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCSend_Extension"] = ((string)dw.Element("BackupType").Element("Extension")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                    {
                        drToFileList["JXCSend_Comment"] = string.Empty;
                    }
                    else
                    {
                        // Comments are stored untrimmed, keeping their whitespace, unlike the
                        // other values.
                        drToFileList["JXCSend_Comment"] = (string)dw.Element("Comment");
                    }

                    drToFileList["Status"] = "true";
                    drToFileList["ErrorCode"] = string.Empty;
                    drToFileList["ErrorDescription"] = string.Empty;

                    dtbUserFilelist.Rows.Add(drToFileList);
				}

                //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeBoxReceive>単位でファイル名称別に取得する。
                foreach (XElement dw in xmlUserFileData.Elements("FileType").Elements("JXCFileTypeBoxReceive").OrderBy(c => c.Element("File").Value))
                {
                    drToFileList = dtbUserFilelist.NewRow();

                    //すでに読み込んである場合の為、ヘッダ部は上書き
                    drToFileList["Protcol"] = Protcol;
                    drToFileList["User"] = User;
                    drToFileList["UserXMLFile"] = strXMLFilePath;

                    // The box row is identified by the constant name, not by a File element, so
                    // every box element of the file maps to a row named BoxReceive.
                    drToFileList["File"] = SEND_OR_RECEIVE_BOX;
                    drToFileList["SendOrReceive"] = SEND_OR_RECEIVE_BOX;

                    drToFileList["JXCBox_ReceiveCount"] = ((string)dw.Element("ReceiveCount")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXCBox_ReceiveInformationFileName"] = ((string)dw.Element("ReceiveInformationFileName")).Trim(WhiteSpaceCollapse);

                    if (string.IsNullOrEmpty((string)dw.Element("IsConnectionErrorRetry")))
                    {
                        drToFileList["JXCBox_IsConnectionErrorRetry"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_IsConnectionErrorRetry"] = ConvertBoolean(((string)dw.Element("IsConnectionErrorRetry")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("DeleteDuplicatedType").Element("IsAppliedDeleteDuplicated")))
                    {
                        drToFileList["JXCBox_IsAppliedDeleteDuplicated"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_IsAppliedDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("DeleteDuplicatedType").Element("IsAppliedDeleteDuplicated")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("DeleteDuplicatedType").Element("IsDeleteDuplicated")))
                    {
                        drToFileList["JXCBox_IsDeleteDuplicated"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_IsDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("DeleteDuplicatedType").Element("IsDeleteDuplicated")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("IsPreprocessing")))
                    {
                        drToFileList["JXCBox_IsPreprocessing"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_IsPreprocessing"] = ConvertBoolean(((string)dw.Element("IsPreprocessing")).Trim(WhiteSpaceCollapse));
                    }
                    // IsAppliedAllReceiveFile and the three NoReceiveFileType flags are read
                    // without a guard, so those elements are required in a box element.
                    drToFileList["JXCBox_IsAppliedAllReceiveFile"] = ConvertBoolean(((string)dw.Element("MakeReceiveFileType").Element("IsAppliedAllReceiveFile")).Trim(WhiteSpaceCollapse));

                    if (string.IsNullOrEmpty((string)dw.Element("MakeReceiveFileType").Element("MakeReceiveFileMode")))
                    {
                        drToFileList["JXCBox_MakeReceiveFileMode"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_MakeReceiveFileMode"] = ((string)dw.Element("MakeReceiveFileType").Element("MakeReceiveFileMode")).Trim(WhiteSpaceCollapse);
                    }
                    
                    drToFileList["JXCBox_IsRetry"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsRetry")).Trim(WhiteSpaceCollapse));
                    drToFileList["JXCBox_IsNoReceiveFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")).Trim(WhiteSpaceCollapse));
                    drToFileList["JXCBox_IsMakeZeroByteFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")).Trim(WhiteSpaceCollapse));
                    
                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")))
                    {
                        drToFileList["JXCBox_ZeroByteFileName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_ZeroByteFileName"] = ((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                    {
                        drToFileList["JXCBox_Comment"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCBox_Comment"] = (string)dw.Element("Comment");
                    }

                    drToFileList["Status"] = "true";
                    drToFileList["ErrorCode"] = string.Empty;
                    drToFileList["ErrorDescription"] = string.Empty;

                    dtbUserFilelist.Rows.Add(drToFileList);
                }

                //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeReceive>単位でファイル名称別に取得する。
                foreach (XElement dw in xmlUserFileData.Elements("FileType").Elements("JXCFileTypeReceive").OrderBy(c => c.Element("File").Value))
                {
                    drToFileList = dtbUserFilelist.NewRow();
                    
                    //すでに読み込んである場合の為、ヘッダ部は上書き
                    drToFileList["Protcol"] = Protcol;
                    drToFileList["User"] = User;
                    drToFileList["UserXMLFile"] = strXMLFilePath;

                    drToFileList["File"] =  ((string)dw.Element("File")).Trim(WhiteSpaceCollapse);
                    drToFileList["SendOrReceive"] = ((string)dw.Element("SendOrReceive")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_FormatType"] = ((string)dw.Element("FormatType")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_DocumentType"] = ((string)dw.Element("DocumentType")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXC_DataFileName"] = ((string)dw.Element("DataFileName")).Trim(WhiteSpaceCollapse);

                    // Receive values other than the ones guarded below are required in the same
                    // way.
                    drToFileList["JXCReceive_ReceiveInformationFileName"] = ((string)dw.Element("ReceiveInformationFileName")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXCReceive_ReceiveCount"] = ((string)dw.Element("ReceiveCount")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXCReceive_IsConnectionErrorRetry"] = ConvertBoolean(((string)dw.Element("IsConnectionErrorRetry")).Trim(WhiteSpaceCollapse));
                    drToFileList["JXCReceive_IsPreprocessing"] = ConvertBoolean(((string)dw.Element("IsPreprocessing")).Trim(WhiteSpaceCollapse));
                    drToFileList["JXCReceive_MakeReceiveFileMode"] = ((string)dw.Element("MakeReceiveFileMode")).Trim(WhiteSpaceCollapse);
                    drToFileList["JXCReceive_IsDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("IsDeleteDuplicated")).Trim(WhiteSpaceCollapse));
                   
                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsRetry")))
                    {
                        drToFileList["JXCReceive_IsRetry"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsRetry"] = ConvertBoolean((string)dw.Element("NoReceiveFileType").Element("IsRetry"));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")))
                    {
                        drToFileList["JXCReceive_IsNoReceiveFile"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsNoReceiveFile"] = ConvertBoolean((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile"));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")))
                    {
                        drToFileList["JXCReceive_IsMakeZeroByteFile"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsMakeZeroByteFile"] = ConvertBoolean((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile"));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")))
                    {
                        drToFileList["JXCReceive_ZeroByteFileName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_ZeroByteFileName"] = (string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName");
                    }
                    
                    drToFileList["JXCReceive_IsDataBackup"] = ConvertBoolean(((string)dw.Element("BackupType").Element("IsDataBackup")).Trim(WhiteSpaceCollapse));

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileNameType")))
                    {
                        drToFileList["JXCReceive_BackupFileNameType"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_BackupFileNameType"] = ((string)dw.Element("BackupType").Element("BackupFileNameType")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileName")))
                    {
                        drToFileList["JXCReceive_BackupFileName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_BackupFileName"] = ((string)dw.Element("BackupType").Element("BackupFileName")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("SaveFolderName")))
                    {
                        drToFileList["JXCReceive_SaveFolderName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_SaveFolderName"] = ((string)dw.Element("BackupType").Element("SaveFolderName")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("Extension")))
                    {
                        drToFileList["JXCReceive_Extension"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_Extension"] = ((string)dw.Element("BackupType").Element("Extension")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                    {
                        drToFileList["JXCReceive_Comment"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_Comment"] = (string)dw.Element("Comment");
                    }

                    drToFileList["Status"] = "true";
                    drToFileList["ErrorCode"] = string.Empty;
                    drToFileList["ErrorDescription"] = string.Empty;

                    dtbUserFilelist.Rows.Add(drToFileList);
                }

                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return ret;
        }

        //<summary>
        //  read Config.xml File [UserType Element]
        //</summary>
		private bool ReadUserData(string strXMLFilePath, DataSet UserList, ErrorList ErrorInfoList)
        {
            // Appends one row to UserList for each UserType element of the file, after checking
            // that the file exists and that the element's User text equals the file name. A
            // mismatch adds an entry and returns false before that row is added. The SSL group is
            // read through ElementReader, so missing SSL elements become '' instead of failing the
            // read.
            bool ret = false;

			DataTable dtbUserdata;
            DataRow drToDrLogin;
            string strMessage = "";

			try
			{
                // USER is the file name without its extension.
                string USER = Path.GetFileNameWithoutExtension(strXMLFilePath);
                if (!(new FileInfo(strXMLFilePath).Exists))
                {
					util.MessageID = "10201051";
					strMessage = util.GetFixedMessage() + util.GetVariableMessage(new string[] { USER });
					ErrorInfo errorInfo = new ErrorInfo(strXMLFilePath, strMessage, util.MessageID, USER, string.Empty, new string[] { });
					ErrorInfoList.Add(errorInfo);
					return ret;
                }
				dtbUserdata = UserList.Tables[0];

                //1.config.xmlを探す。
                foreach (XElement dw in XElement.Load(strXMLFilePath).Elements("UserType"))
                {
                    // Exact, case-sensitive comparison with the untrimmed element text: Alpha.xml
                    // containing <User>alpha</User> is rejected.
                    if (!USER.Equals(((string)dw.Element("User"))))
					{
						util.MessageID = "10201001";
						strMessage = util.GetFixedMessage()+ util.GetVariableMessage(new string[] {strXMLFilePath, ((string)dw.Element("User")) });
						ErrorInfo errorInfo = new ErrorInfo("ReadUserData ", strMessage, util.MessageID, USER, string.Empty, new string[] {});
						ErrorInfoList.Add(errorInfo);

						return ret;
					}


					drToDrLogin = dtbUserdata.NewRow();

                    drToDrLogin["Protcol"] = ((string)dw.Element("Protcol")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["User"] = ((string)dw.Element("User")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["UserXMLFile"] = strXMLFilePath;

                    // Each value is reached through JXClientType; a missing JXClientType or child
                    // makes the cast null and Trim throw, failing the read.
                    drToDrLogin["JXC_HostURL"] = ((string)dw.Element("JXClientType").Element("HostURL")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_UserURI"] = ((string)dw.Element("JXClientType").Element("UserURI")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_UserSpecification"] = ((string)dw.Element("JXClientType").Element("UserSpecification")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_SelfURI"] = ((string)dw.Element("JXClientType").Element("SelfURI")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_SelfSpecification"] = ((string)dw.Element("JXClientType").Element("SelfSpecification")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_NoFileRetryInterval"] = ((string)dw.Element("JXClientType").Element("NoFileRetryInterval")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_NoFileRetryCount"] = ((string)dw.Element("JXClientType").Element("NoFileRetryCount")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ErrorRetryInterval"] = ((string)dw.Element("JXClientType").Element("ErrorRetryInterval")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ErrorRetryCount"] = ((string)dw.Element("JXClientType").Element("ErrorRetryCount")).Trim(WhiteSpaceCollapse);

                    // Flags go through ConvertBoolean, so the row holds only 'true' or 'false'.
                    drToDrLogin["JXC_IsHttpBasicCertification"] = ConvertBoolean(((string)dw.Element("JXClientType").Element("HttpBasicCertificationType").Element("IsHttpBasicCertification")).Trim(WhiteSpaceCollapse));
                    drToDrLogin["JXC_HttpUser"] = ((string)dw.Element("JXClientType").Element("HttpBasicCertificationType").Element("HttpUser")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_HttpPassword"] = ((string)dw.Element("JXClientType").Element("HttpBasicCertificationType").Element("HttpPassword")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ProxyMode"] = ((string)dw.Element("JXClientType").Element("ProxyType").Element("ProxyMode")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ProxyServer"] = ((string)dw.Element("JXClientType").Element("ProxyType").Element("ProxyServer")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ProxyUser"] = ((string)dw.Element("JXClientType").Element("ProxyType").Element("ProxyUser")).Trim(WhiteSpaceCollapse);
                    drToDrLogin["JXC_ProxyPassword"] = ((string)dw.Element("JXClientType").Element("ProxyType").Element("ProxyPassword")).Trim(WhiteSpaceCollapse);

                    // ElementReaderクラスのオブジェクト定義
                    
					Settings.ElementReader.Read(dw.Element("JXClientType").Element("SSLCertificationType"), drToDrLogin,
                        new ElementReader[] { 
                            // ISSLCertification (SSLCertificationType).
                            new ElementReader("IsSSLCertification", "JXC_IsSSLCertification", string.Empty,
                                (x, y) => { return ConvertBoolean(((string)x.Element(y)).Trim(WhiteSpaceCollapse)); }),
                            // ClientCertificateType (SSLCertificationType).
                            new ElementReader("ClientCertificateType", "JXC_ClientCertificateType", string.Empty,
                                (x, y) => { return ClientCertificateSetter(x); }),
                            // SSLCertificateFileName (SSLCertificationType).
                            new ElementReader("SSLCertificationFileName", "JXC_SSLCertificationFileName", string.Empty,
                                (x, y) => { return ((string)x.Element(y)).Trim(WhiteSpaceCollapse); }),
                            // SSLCertificationPassword (SSLCertificationType).
                            new ElementReader("SSLCertificationPassword", "JXC_SSLCertificationPassword", string.Empty,
                                (x, y) => { return ((string)x.Element(y)).Trim(WhiteSpaceCollapse); }),
                        });
                    
                    // No Trim here; a missing element passes null to ConvertBoolean, whose ToUpper
                    // throws and fails the read.
                    drToDrLogin["JXC_IsCheckCertificateRevocationList"] = ConvertBoolean(((string)dw.Element("JXClientType").Element("IsCheckCertificateRevocationList")));
                    drToDrLogin["JXC_IsCompareCommonName"] = ConvertBoolean(((string)dw.Element("JXClientType").Element("IsCompareCommonName")));

                    drToDrLogin["Comment"] =  ((string)dw.Element("Comment"));

                    // Status starts as 'true'; the Check methods set it to 'false' when they find
                    // a problem.
                    drToDrLogin["Status"] = "true";
                    drToDrLogin["ErrorCode"] = string.Empty;
                    drToDrLogin["ErrorDescription"] = string.Empty;

                    dtbUserdata.Rows.Add(drToDrLogin);
                }

                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return ret;
        }


        /// <summary>
        /// Appends rows for one direction, without checking first that the file exists. Send: only
        /// send elements whose File equals the request and whose SendOrReceive matches ignoring
        /// case, then it returns. BoxReceive: every box element, then every receive element in File
        /// order. Receive: each receive element matching File and direction, preceded by a
        /// BoxReceive row built from it. Any other direction: every receive element. Unlike
        /// ReadFileData, rows get no UserXMLFile, ErrorCode or ErrorDescription.
        /// </summary>
        private bool ReadUserFileData(string strXMLFilePath, string File, DataSet FileList, ErrorList ErrorInfoList, string SendOrReceive)
        {
            bool ret = false;
            DataTable dtbUserFilelist;
            DataRow drToFileList;
            string User = "";
            string Protcol = "";
			bool boxFile = false;

            try
            {

                dtbUserFilelist = FileList.Tables[0];

                //1.config.xmlを探す。
                foreach (XElement dw in XElement.Load(strXMLFilePath).Elements("UserType"))
                {
                    Protcol = ((string)dw.Element("Protcol")).Trim(WhiteSpaceCollapse);
                    User = ((string)dw.Element("User")).Trim(WhiteSpaceCollapse);
                }

                //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeSend>単位でファイル名称別に取得する。
                if (SendOrReceive.ToUpper().Equals(SEND_OR_RECEIVE_SEND.ToUpper()))
                {
                    // File is compared exactly; the direction element is compared ignoring case.
                    foreach (XElement dw in XElement.Load(strXMLFilePath).Elements("FileType")
                                                                                                      .Elements("JXCFileTypeSend")
                                                                                                      .Where(sf => (sf.Element("File").Value == File) && (sf.Element("SendOrReceive").Value.ToUpper() == SendOrReceive.ToUpper())))
                    {
                        drToFileList = dtbUserFilelist.NewRow();

                        //すでに読み込んである場合の為、ヘッダ部は上書き
                        drToFileList["Protcol"] = Protcol;
                        drToFileList["User"] = User;

                        drToFileList["File"] = ((string)dw.Element("File")).Trim(WhiteSpaceCollapse);

                        drToFileList["SendOrReceive"] = ((string)dw.Element("SendOrReceive")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXC_FormatType"] = ((string)dw.Element("FormatType")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXC_DocumentType"] = ((string)dw.Element("DocumentType")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXC_DataFileName"] = ((string)dw.Element("DataFileName")).Trim(WhiteSpaceCollapse);

                        drToFileList["JXCSend_CompressType"] = ((string)dw.Element("CompressType")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXCSend_IsRetryConnectionError"] = ConvertBoolean(((string)dw.Element("IsRetryConnectionError")).Trim(WhiteSpaceCollapse));
                        drToFileList["JXCSend_IsDeleteSendFile"] = ConvertBoolean(((string)dw.Element("IsDeleteSendFile")).Trim(WhiteSpaceCollapse));

                        drToFileList["JXCSend_IsDataBackup"] = ConvertBoolean(((string)dw.Element("BackupType").Element("IsDataBackup")).Trim(WhiteSpaceCollapse));

                        if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileNameType")))
                        {
                            drToFileList["JXCSend_BackupFileNameType"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCSend_BackupFileNameType"] = ((string)dw.Element("BackupType").Element("BackupFileNameType")).Trim(WhiteSpaceCollapse);
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileName")))
                        {
                            drToFileList["JXCSend_BackupFileName"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCSend_BackupFileName"] = ((string)dw.Element("BackupType").Element("BackupFileName")).Trim(WhiteSpaceCollapse);
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("SaveFolderName")))
                        {
                            drToFileList["JXCSend_SaveFolderName"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCSend_SaveFolderName"] = ((string)dw.Element("BackupType").Element("SaveFolderName")).Trim(WhiteSpaceCollapse);
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("Extension")))
                        {
                            drToFileList["JXCSend_Extension"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCSend_Extension"] = ((string)dw.Element("BackupType").Element("Extension")).Trim(WhiteSpaceCollapse);
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                        {
                            drToFileList["JXCSend_Comment"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCSend_Comment"] = (string)dw.Element("Comment");
                        }

                        drToFileList["Status"] = "true";

                        dtbUserFilelist.Rows.Add(drToFileList);
                    }

                    // Send requests stop here, so the receive section below is skipped.
                    ret = true;
                    return ret;
                }
                else if (SendOrReceive.ToUpper().Equals(SEND_OR_RECEIVE_BOX.ToUpper()))
                {
                    //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeBoxReceive>単位でファイル名称別に取得する。
                    foreach (XElement dw in XElement.Load(strXMLFilePath).Elements("FileType").Elements("JXCFileTypeBoxReceive"))
                    {
                        drToFileList = dtbUserFilelist.NewRow();

                        //すでに読み込んである場合の為、ヘッダ部は上書き
                        drToFileList["Protcol"] = Protcol.Trim(WhiteSpaceCollapse);
                        drToFileList["User"] = User.Trim(WhiteSpaceCollapse);
                        drToFileList["File"] = SEND_OR_RECEIVE_BOX;
                        // SendOrReceive comes from the element here, while ReadFileData writes the
                        // constant.
                        drToFileList["SendOrReceive"] = ((string)dw.Element("SendOrReceive")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXCBox_ReceiveCount"] = ((string)dw.Element("ReceiveCount")).Trim(WhiteSpaceCollapse);
                        drToFileList["JXCBox_ReceiveInformationFileName"] = ((string)dw.Element("ReceiveInformationFileName")).Trim(WhiteSpaceCollapse);

                        if (string.IsNullOrEmpty((string)dw.Element("IsConnectionErrorRetry")))
                        {
                            drToFileList["JXCBox_IsConnectionErrorRetry"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_IsConnectionErrorRetry"] = ConvertBoolean(((string)dw.Element("IsConnectionErrorRetry")).Trim(WhiteSpaceCollapse));
                        }

                        drToFileList["JXCBox_IsAppliedDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("DeleteDuplicatedType").Element("IsAppliedDeleteDuplicated")).Trim(WhiteSpaceCollapse));

                        if (string.IsNullOrEmpty((string)dw.Element("DeleteDuplicatedType").Element("IsDeleteDuplicated")))
                        {
                            drToFileList["JXCBox_IsDeleteDuplicated"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_IsDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("DeleteDuplicatedType").Element("IsDeleteDuplicated")).Trim(WhiteSpaceCollapse));
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("IsPreprocessing")))
                        {
                            drToFileList["JXCBox_IsPreprocessing"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_IsPreprocessing"] = ConvertBoolean(((string)dw.Element("IsPreprocessing")).Trim(WhiteSpaceCollapse));
                        }
                        drToFileList["JXCBox_IsAppliedAllReceiveFile"] = ConvertBoolean(((string)dw.Element("MakeReceiveFileType").Element("IsAppliedAllReceiveFile")).Trim(WhiteSpaceCollapse));

                        if (string.IsNullOrEmpty((string)dw.Element("MakeReceiveFileType").Element("MakeReceiveFileMode")))
                        {
                            drToFileList["JXCBox_MakeReceiveFileMode"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_MakeReceiveFileMode"] = ((string)dw.Element("MakeReceiveFileType").Element("MakeReceiveFileMode")).Trim(WhiteSpaceCollapse);
                        }

                        drToFileList["JXCBox_IsRetry"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsRetry")).Trim(WhiteSpaceCollapse));
                        drToFileList["JXCBox_IsNoReceiveFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")).Trim(WhiteSpaceCollapse));
                        drToFileList["JXCBox_IsMakeZeroByteFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")).Trim(WhiteSpaceCollapse));

                        if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")))
                        {
                            drToFileList["JXCBox_ZeroByteFileName"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_ZeroByteFileName"] = ((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")).Trim(WhiteSpaceCollapse);
                        }

                        if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                        {
                            drToFileList["JXCBox_Comment"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_Comment"] = (string)dw.Element("Comment");
                        }

                        drToFileList["Status"] = "true";

                        dtbUserFilelist.Rows.Add(drToFileList);
						boxFile = true;
                    }
                }

				// XElement.Load runs now; the Elements query and the Where or OrderBy below are
				// evaluated lazily in the foreach.
				var FileTypeData  = XElement.Load(strXMLFilePath).Elements("FileType").Elements("JXCFileTypeReceive");
					IEnumerable<XElement> JXCFileTypeReceive = FileTypeData;

				// The filter by File applies to Receive requests. All other directions that reach
				// here take every receive element in File order.
				if(!boxFile && SendOrReceive.ToUpper().Equals(SEND_OR_RECEIVE_RECEIVE.ToUpper()))
				{
					JXCFileTypeReceive = 
					FileTypeData.Where(sf => (sf.Element("File").Value == File) && (sf.Element("SendOrReceive").Value.ToUpper() == SendOrReceive.ToUpper()));
				}
				else
				{
					JXCFileTypeReceive = 
					FileTypeData.OrderBy(rf => rf.Element("File").Value);
				}

                //2.config.xmlが見つかったら <FileType>要素の値を <JXCFileTypeReceive>単位でファイル名称別に取得する。
				foreach (XElement dw in JXCFileTypeReceive)
				{
					// BOXを行っている場合は操作ファイルが存在していなくても作る。
					if(!boxFile && SendOrReceive.ToUpper().Equals(SEND_OR_RECEIVE_RECEIVE.ToUpper()))
					{
						// Receive request: a BoxReceive row is built from the receive element's
						// own values, with IsAppliedDeleteDuplicated and IsAppliedAllReceiveFile
						// fixed to 'true'. ReadFile deletes it again because its File differs from
						// the requested name, while ReadFileEx keeps it.
						drToFileList = dtbUserFilelist.NewRow();

						//すでに読み込んである場合の為、ヘッダ部は上書き
						drToFileList["Protcol"] = Protcol;
						drToFileList["User"] = User;
						drToFileList["File"] = SEND_OR_RECEIVE_BOX;

						drToFileList["SendOrReceive"] = SEND_OR_RECEIVE_BOX;
						drToFileList["JXCBox_ReceiveCount"] = (string)dw.Element("ReceiveCount")  ;
						drToFileList["JXCBox_ReceiveInformationFileName"] = (string)dw.Element("ReceiveInformationFileName")  ;

                        if (string.IsNullOrEmpty((string)dw.Element("IsConnectionErrorRetry")))
                        {
                            drToFileList["JXCBox_IsConnectionErrorRetry"] = string.Empty;
                        }
                        else
                        {
                            drToFileList["JXCBox_IsConnectionErrorRetry"] = ConvertBoolean(((string)dw.Element("IsConnectionErrorRetry")).Trim(WhiteSpaceCollapse));
                        }

						// ConvertBoolean('true') always yields 'true', so both applied flags are
						// fixed on the synthesized row.
						drToFileList["JXCBox_IsAppliedDeleteDuplicated"] = ConvertBoolean("true");

                        if (string.IsNullOrEmpty((string)dw.Element("IsDeleteDuplicated")))
                        {
                            drToFileList["JXCBox_IsDeleteDuplicated"] = string.Empty;
                        }
                        else
                        {
						    drToFileList["JXCBox_IsDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("IsDeleteDuplicated")).Trim(WhiteSpaceCollapse));
                        }

						if(string.IsNullOrEmpty((string)dw.Element("IsPreprocessing")))
						{
							drToFileList["JXCBox_IsPreprocessing"] = string.Empty;
						}
						else
						{
							drToFileList["JXCBox_IsPreprocessing"] = ConvertBoolean(((string)dw.Element("IsPreprocessing")).Trim(WhiteSpaceCollapse));
						}
						drToFileList["JXCBox_IsAppliedAllReceiveFile"] = ConvertBoolean("true");

						if(string.IsNullOrEmpty((string)dw.Element("MakeReceiveFileMode")))
						{
							drToFileList["JXCBox_MakeReceiveFileMode"] = string.Empty;
						}
						else
						{
						    drToFileList["JXCBox_MakeReceiveFileMode"] = ((string)dw.Element("MakeReceiveFileMode")).Trim(WhiteSpaceCollapse)  ;
						}
						drToFileList["JXCBox_IsRetry"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsRetry")).Trim(WhiteSpaceCollapse)) ;
						drToFileList["JXCBox_IsNoReceiveFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")).Trim(WhiteSpaceCollapse));
						drToFileList["JXCBox_IsMakeZeroByteFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")).Trim(WhiteSpaceCollapse));

						if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")))
						{
							drToFileList["JXCBox_ZeroByteFileName"] = string.Empty;
						}
						else
						{
						    drToFileList["JXCBox_ZeroByteFileName"] = ((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")).Trim(WhiteSpaceCollapse)  ;
						}

                        if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                        {
                            drToFileList["JXCBox_Comment"] = string.Empty;
                        }
                        else
                        {
						    drToFileList["JXCBox_Comment"] = (string)dw.Element("Comment") ;
                        }
						
						drToFileList["Status"] = "true";

						dtbUserFilelist.Rows.Add(drToFileList);
					}

				    // The receive row itself is added for every element reaching this loop, with
				    // or without a synthesized box row before it.
				    drToFileList = dtbUserFilelist.NewRow();
				    
				    //すでに読み込んである場合の為、ヘッダ部は上書き
                    drToFileList["Protcol"] = Protcol.Trim(WhiteSpaceCollapse);
                    drToFileList["User"] = User.Trim(WhiteSpaceCollapse);

				    drToFileList["File"] =  ((string)dw.Element("File")).Trim(WhiteSpaceCollapse);
				    drToFileList["SendOrReceive"] = ((string)dw.Element("SendOrReceive")).Trim(WhiteSpaceCollapse);
				    drToFileList["JXC_FormatType"] = ((string)dw.Element("FormatType")).Trim(WhiteSpaceCollapse);
				    drToFileList["JXC_DocumentType"] = ((string)dw.Element("DocumentType")).Trim(WhiteSpaceCollapse);
				    drToFileList["JXC_DataFileName"] = ((string)dw.Element("DataFileName")).Trim(WhiteSpaceCollapse);

				    drToFileList["JXCReceive_ReceiveInformationFileName"] = ((string)dw.Element("ReceiveInformationFileName")).Trim(WhiteSpaceCollapse);

                    if (string.IsNullOrEmpty((string)dw.Element("ReceiveCount")))
                    {
                        drToFileList["JXCReceive_ReceiveCount"] = string.Empty;
                    }
                    else
                    {
					    drToFileList["JXCReceive_ReceiveCount"] = ((string)dw.Element("ReceiveCount")).Trim(WhiteSpaceCollapse);
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("IsConnectionErrorRetry")))
                    {
                        drToFileList["JXCReceive_IsConnectionErrorRetry"] = string.Empty;
                    }
                    else
                    {
					    drToFileList["JXCReceive_IsConnectionErrorRetry"] = ConvertBoolean(((string)dw.Element("IsConnectionErrorRetry")).Trim(WhiteSpaceCollapse));
				    }

					if(string.IsNullOrEmpty((string)dw.Element("IsDeleteDuplicated")))
					{
						drToFileList["JXCReceive_IsDeleteDuplicated"] = string.Empty;
					}
					else
					{
				        drToFileList["JXCReceive_IsDeleteDuplicated"] = ConvertBoolean(((string)dw.Element("IsDeleteDuplicated")).Trim(WhiteSpaceCollapse));
					}

					if(string.IsNullOrEmpty((string)dw.Element("IsPreprocessing")))
					{
						drToFileList["JXCReceive_IsPreprocessing"] = string.Empty;
					}
					else
					{
				        drToFileList["JXCReceive_IsPreprocessing"] = ConvertBoolean(((string)dw.Element("IsPreprocessing")).Trim(WhiteSpaceCollapse));
					}


					if(string.IsNullOrEmpty((string)dw.Element("MakeReceiveFileMode")))
					{
						drToFileList["JXCReceive_MakeReceiveFileMode"] = string.Empty;
					}
					else
					{
				        drToFileList["JXCReceive_MakeReceiveFileMode"] = ((string)dw.Element("MakeReceiveFileMode")).Trim(WhiteSpaceCollapse);
					}


                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsRetry")))
                    {
                        drToFileList["JXCReceive_IsRetry"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsRetry"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsRetry")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")))
                    {
                        drToFileList["JXCReceive_IsNoReceiveFile"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsNoReceiveFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsNoReceiveFile")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")))
                    {
                        drToFileList["JXCReceive_IsMakeZeroByteFile"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_IsMakeZeroByteFile"] = ConvertBoolean(((string)dw.Element("NoReceiveFileType").Element("IsMakeZeroByteFile")).Trim(WhiteSpaceCollapse));
                    }

                    if (string.IsNullOrEmpty((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")))
                    {
                        drToFileList["JXCReceive_ZeroByteFileName"] = string.Empty;
                    }
                    else
                    {
                        drToFileList["JXCReceive_ZeroByteFileName"] = ((string)dw.Element("NoReceiveFileType").Element("ZeroByteFileName")).Trim(WhiteSpaceCollapse);
                    }

				    drToFileList["JXCReceive_IsDataBackup"] = ConvertBoolean(((string)dw.Element("BackupType").Element("IsDataBackup")).Trim(WhiteSpaceCollapse));

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileNameType")))
                    {
                        drToFileList["JXCReceive_BackupFileNameType"] = string.Empty;
                    }
                    else
                    {
				        drToFileList["JXCReceive_BackupFileNameType"] = ((string)dw.Element("BackupType").Element("BackupFileNameType")).Trim(WhiteSpaceCollapse);
				    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("BackupFileName")))
                    {
                        drToFileList["JXCReceive_BackupFileName"] = string.Empty;
                    }
                    else
                    {
				        drToFileList["JXCReceive_BackupFileName"] = ((string)dw.Element("BackupType").Element("BackupFileName")).Trim(WhiteSpaceCollapse);
				    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("SaveFolderName")))
                    {
                        drToFileList["JXCReceive_SaveFolderName"] = string.Empty;
                    }
                    else
                    {
				        drToFileList["JXCReceive_SaveFolderName"] = ((string)dw.Element("BackupType").Element("SaveFolderName")).Trim(WhiteSpaceCollapse);
				    }

                    if (string.IsNullOrEmpty((string)dw.Element("BackupType").Element("Extension")))
                    {
                        drToFileList["JXCReceive_Extension"] = string.Empty;
                    }
                    else
                    {
				        drToFileList["JXCReceive_Extension"] = ((string)dw.Element("BackupType").Element("Extension")).Trim(WhiteSpaceCollapse);
				    }

                    if (string.IsNullOrEmpty((string)dw.Element("Comment")))
                    {
                        drToFileList["JXCReceive_Comment"] = string.Empty;
                    }
                    else
                    {
				        drToFileList["JXCReceive_Comment"] = (string)dw.Element("Comment");
                    }

				    drToFileList["Status"] = "true";

				    dtbUserFilelist.Rows.Add(drToFileList);
                    
                }
                ret = true;
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return ret;
        }
        #endregion

        #region Write Methods

        /// <summary>
        /// Writes the UserType element generically from the column order of UserData's first table.
        /// Certain columns open a group element before their own, and each column except Status,
        /// ErrorCode and ErrorDescription becomes an element named after the text after its last
        /// underscore. Certain columns close a group after theirs. Nesting therefore depends on
        /// column order: Protcol first, JXC_HostURL opening JXClientType, JXC_IsCompareCommonName
        /// closing it. Only row 0 is written.
        /// </summary>
        private bool WriteUserTypeEx(XmlWriter writer, DataSet UserData, ref ErrorList ErrorInfoList)
        {
            try
            {
                // 列名件分ループ
                foreach (DataColumn dc in UserData.Tables[0].Columns)
                {
                    // StartElementの判定
                    switch (dc.ColumnName)
                    {
                        case "Protcol":
                            writer.WriteStartElement("UserType");
                            break;
                        case "JXC_HostURL":
                            writer.WriteStartElement("JXClientType");
                            break;
                        case "JXC_IsHttpBasicCertification":
                            writer.WriteStartElement("HttpBasicCertificationType");
                            break;
                        case "JXC_ProxyMode":
                            writer.WriteStartElement("ProxyType");
                            break;
                        case "JXC_IsSSLCertification":
                            writer.WriteStartElement("SSLCertificationType");
                            break;
                    }

                    // 除外したい要素を除いてNodeの作成
                    switch (dc.ColumnName)
                    {
                        case "Status":
                        case "ErrorCode":
                        case "ErrorDescription":
                            break;

                        default :
                            {
                                // Example: 'JXC_HostURL' splits into JXC and HostURL and becomes
                                // <HostURL>, while 'User' has no underscore and is used as is.
                                // Columns such as UserXMLFile and Comment are written too, since
                                // only the three status columns are excluded.
                                string[] strTmp = dc.ColumnName.Split(new char[] { '_' });
                                writer.WriteStartElement(strTmp.Last<string>());
                                writer.WriteString(UserData.Tables[0].Rows[0][dc.ColumnName].ToString());
                                writer.WriteEndElement();	// 値の露出部の記述
                                break;
                            }
                    }

                    // EndElementの判定
                    switch (dc.ColumnName)
                    {
                        case "JXC_HttpPassword":
                            writer.WriteEndElement();	// HttpBasicCertificationType
                            break;
                        case "JXC_ProxyPassword":
                            writer.WriteEndElement();	// ProxyType
                            break;
                        case "JXC_SSLCertificationPassword":
                            writer.WriteEndElement();	// SSLCertificationType
                            break;
                        case "JXC_IsCompareCommonName":
                            writer.WriteEndElement();	// JXClientType
                            break;
                    }
                }
                // Closes the UserType opened at the Protcol column.
                writer.WriteEndElement();
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }
            return true;
        }

		// <summary>
		//   Write的作成装置WriteUserType
		// </summary>
		//<param name="writer">Xml記述先</param>
		//<param name="UserData">書込む装置情報件数</param>
		//<returns></returns>
		private bool WriteUserType(XmlWriter writer, DataSet UserData, ref ErrorList ErrorInfoList)
        {
            // Writes one UserType element from row 0 of UserData in a fixed order mirroring what
            // ReadUserData reads: Protcol, User, then JXClientType with the host and URI settings,
            // retry values, HttpBasicCertificationType, ProxyType, SSLCertificationType and two
            // certificate flags, then Comment. Values are cast with (string), so DBNull must
            // already be replaced, and all but Comment are trimmed. Only the revocation-list and
            // common-name flags fall back to the default row when empty.
            string colval = "";

            try
            {
                DataSet dsDefaultUserData = new DataSet();
                // The default DataSet is loaded on every call; its first row serves the fallbacks
                // below.
                ReadDefaultJXCData(dsDefaultUserData, ref ErrorInfoList);
                DataRow drDefaultUserData = dsDefaultUserData.Tables[0].Rows[0];

                DataTable dtbUserList = UserData.Tables[0];

                // UserTypeNode
                writer.WriteStartElement("UserType");

                // Protcol Node
                writer.WriteStartElement("Protcol");
                // A DBNull here would make the (string) cast throw, which is why WriteUser
                // normalizes the rows first.
                writer.WriteString(((string)dtbUserList.Rows[0]["Protcol"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // User Node
                writer.WriteStartElement("User");
                writer.WriteString(((string)dtbUserList.Rows[0]["User"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // JXClientType Node
                writer.WriteStartElement("JXClientType");

                // HostURLNode
                writer.WriteStartElement("HostURL");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_HostURL"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // UserURINode
                writer.WriteStartElement("UserURI");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_UserURI"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // UserSpecificationNode
                writer.WriteStartElement("UserSpecification");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_UserSpecification"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // SelfURINode
                writer.WriteStartElement("SelfURI");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_SelfURI"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // SelfSpecificationNode
                writer.WriteStartElement("SelfSpecification");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_SelfSpecification"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // NoFileRetryIntervalNode
                writer.WriteStartElement("NoFileRetryInterval");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_NoFileRetryInterval"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // NoFileRetryCountNode
                writer.WriteStartElement("NoFileRetryCount");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_NoFileRetryCount"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ErrorRetryIntervalNode
                writer.WriteStartElement("ErrorRetryInterval");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ErrorRetryInterval"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ErrorRetryCountNode
                writer.WriteStartElement("ErrorRetryCount");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ErrorRetryCount"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // HttpBasicCertificationNode
                writer.WriteStartElement("HttpBasicCertificationType");
                
                // IsHttpBasicCertificationNode
                writer.WriteStartElement("IsHttpBasicCertification");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_IsHttpBasicCertification"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();
                
                // HttpUserNode
                writer.WriteStartElement("HttpUser");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_HttpUser"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // HttpPasswordNode
                writer.WriteStartElement("HttpPassword");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_HttpPassword"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // HttpBasicCertificationNode end
                writer.WriteEndElement();

                // ProxyNode
                writer.WriteStartElement("ProxyType");

                // ProxyModeNode
                writer.WriteStartElement("ProxyMode");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ProxyMode"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ProxyServerNode
                writer.WriteStartElement("ProxyServer");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ProxyServer"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ProxyUserNode
                writer.WriteStartElement("ProxyUser");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ProxyUser"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ProxyPasswordNode
                writer.WriteStartElement("ProxyPassword");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ProxyPassword"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ProxyNode end
                writer.WriteEndElement();

                // SSLCertificationNode
                writer.WriteStartElement("SSLCertificationType");

                // ISSLCertificationNode
                writer.WriteStartElement("IsSSLCertification");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_IsSSLCertification"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // ClientCertificateTypeNode
                writer.WriteStartElement("ClientCertificateType");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_ClientCertificateType"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // SSLCertificateFileNameNode
                writer.WriteStartElement("SSLCertificationFileName");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_SSLCertificationFileName"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // SSLCertificationPasswordNode
                writer.WriteStartElement("SSLCertificationPassword");
                writer.WriteString(((string)dtbUserList.Rows[0]["JXC_SSLCertificationPassword"]).Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // SSLCertificationNode end
                writer.WriteEndElement();

                // IsCheckCertificateRevocationListNode
                writer.WriteStartElement("IsCheckCertificateRevocationList");
                // Empty after trimming means the default row's value is written instead, e.g. an
                // empty JXC_IsCheckCertificateRevocationList writes whatever JXCData.xml holds for
                // that column.
                colval = ((string)dtbUserList.Rows[0]["JXC_IsCheckCertificateRevocationList"]).Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    writer.WriteString((string)drDefaultUserData["JXC_IsCheckCertificateRevocationList"]);
                }
                else
                {
                    writer.WriteString(colval);
                }
                writer.WriteEndElement();

                // IsCompareCommonNameNode
                writer.WriteStartElement("IsCompareCommonName");
                colval = ((string)dtbUserList.Rows[0]["JXC_IsCompareCommonName"]).Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    writer.WriteString((string)drDefaultUserData["JXC_IsCompareCommonName"]);
                }
                else
                {
                    writer.WriteString(colval);
                }
                writer.WriteEndElement();

                // JXClinentTypeNode end
                writer.WriteEndElement();// JXClient_HostUrlの露出部終了

                // CommentNode
                writer.WriteStartElement("Comment");
                writer.WriteString(dtbUserList.Rows[0]["Comment"].ToString());
                writer.WriteEndElement();// commentの露出部終了

                writer.WriteEndElement();// UserTypeNodeの終了タグ
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return true;
        }

		//<summary>
		//  書込む「受信側」を作成
		//</summary>
		//<param name="writer">Xml記述先</param>
		//<param name="FileData">書込むファイル情報件数</param>
		//<returns></returns>
		private bool WriteReceiveType(XmlWriter writer, DataSet FileData, ref ErrorList ErrorInfoList)
        {
            // Writes one JXCFileTypeReceive element per Receive row, sorted by File. Many settings
            // fall back to the default row when empty; the identity fields, ReceiveCount,
            // ReceiveInformationFileName, the NoReceiveFileType flags and Comment do not.
            // BackupType always appears but holds its name fields only when the row's IsDataBackup
            // is 'true', and ZeroByteFileName appears only when IsMakeZeroByteFile is 'true'.
            string colval = "";

            try
            {
                // デフォルト値取得
                DataSet dsDefaultUserData = new DataSet();
                ReadDefaultJXCData(dsDefaultUserData, ref ErrorInfoList);
                DataRow drDefaultUserData = dsDefaultUserData.Tables[0].Rows[0];

                // 受信以外のデータは抽出しない
                string filter = string.Format("SendOrReceive = '{0}'", SEND_OR_RECEIVE_RECEIVE);
                // Select returns current rows only, so deleted rows are skipped, and sorts them by
                // File ascending; the direction constant contains no quote, so the filter parses.
                foreach (DataRow drDw in FileData.Tables[0].Select(filter, "File ASC"))
                {
                    // FileTypeNodeStart
                    writer.WriteStartElement("JXCFileTypeReceive");

                    // FileNode
                    writer.WriteStartElement("File");
                    writer.WriteString(((string)drDw["File"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // SendOrReceiveNode
                    writer.WriteStartElement("SendOrReceive");
                    writer.WriteString(((string)drDw["SendOrReceive"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // FormatTypeNode
                    writer.WriteStartElement("FormatType");
                    writer.WriteString(((string)drDw["JXC_FormatType"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // DocumentTypeNode
                    writer.WriteStartElement("DocumentType");
                    writer.WriteString(((string)drDw["JXC_DocumentType"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // DataFileNameNode
                    writer.WriteStartElement("DataFileName");
                    writer.WriteString(((string)drDw["JXC_DataFileName"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // ReceiveCountNode
                    writer.WriteStartElement("ReceiveCount");
                    // ToString rather than a cast, so an empty or unset count is written as ''.
                    writer.WriteString(drDw["JXCReceive_ReceiveCount"].ToString());
                    writer.WriteEndElement();

                    // ReceiveInformationFileNameNode
                    writer.WriteStartElement("ReceiveInformationFileName");
                    writer.WriteString(((string)drDw["JXCReceive_ReceiveInformationFileName"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // IsConnectionErrorRetryNode
                    writer.WriteStartElement("IsConnectionErrorRetry");
                    colval = ((string)drDw["JXCReceive_IsConnectionErrorRetry"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCReceive_IsConnectionErrorRetry"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // IsDeleteDuplicatedNode
                    writer.WriteStartElement("IsDeleteDuplicated");
                    colval = ((string)drDw["JXCReceive_IsDeleteDuplicated"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCReceive_IsDeleteDuplicated"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // IsPreprocessingNode
                    writer.WriteStartElement("IsPreprocessing");
                    colval = ((string)drDw["JXCReceive_IsPreprocessing"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCReceive_IsPreprocessing"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // MakeReceiveFileTypeNode
                    writer.WriteStartElement("MakeReceiveFileMode");
                    colval = ((string)drDw["JXCReceive_MakeReceiveFileMode"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCReceive_MakeReceiveFileMode"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // BackupTypeNode
                    writer.WriteStartElement("BackupType");

                    // IsDataBackupNode
                    writer.WriteStartElement("IsDataBackup");
                    colval = ((string)drDw["JXCReceive_IsDataBackup"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCReceive_IsDataBackup"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // Tested on the row's own value, not on the default that may have been written
                    // above, so an empty flag writes the default value but no backup children.
                    if (drDw["JXCReceive_IsDataBackup"].Equals("true"))
                    {
                        // BackupFileNameTypeNode
                        writer.WriteStartElement("BackupFileNameType");
                        colval = ((string)drDw["JXCReceive_BackupFileNameType"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCReceive_BackupFileNameType"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        // BackupFileNameNode
                        writer.WriteStartElement("BackupFileName");
                        colval = ((string)drDw["JXCReceive_BackupFileName"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCReceive_BackupFileName"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        // SaveFolderNameNode
                        writer.WriteStartElement("SaveFolderName");
                        colval = ((string)drDw["JXCReceive_SaveFolderName"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCReceive_SaveFolderName"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        // ExtensionNode
                        writer.WriteStartElement("Extension");
                        colval = ((string)drDw["JXCReceive_Extension"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCReceive_Extension"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();
                    }
                    // BackupTypeNode end
                    writer.WriteEndElement();

                    // NoReceiveFileTypeNode
                    writer.WriteStartElement("NoReceiveFileType");

                    // IsRetryNode
                    writer.WriteStartElement("IsRetry");
                    writer.WriteString(((string)drDw["JXCReceive_IsRetry"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // IsNoReceiveFileNode
                    writer.WriteStartElement("IsNoReceiveFile");
                    writer.WriteString(((string)drDw["JXCReceive_IsNoReceiveFile"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement() ;

                    // IsMakeZeroByteFileNode
                    writer.WriteStartElement("IsMakeZeroByteFile");
                    writer.WriteString(((string)drDw["JXCReceive_IsMakeZeroByteFile"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    // The name element is written only for 'true', matching ReadFileData's
                    // optional read of it.
                    if (drDw["JXCReceive_IsMakeZeroByteFile"].Equals("true"))
                    {
                        // ZeroByteFileNameNode
                        writer.WriteStartElement("ZeroByteFileName");
                        writer.WriteString(drDw["JXCReceive_ZeroByteFileName"].ToString());
                        writer.WriteEndElement();
                    }

                    // NoReceiveFileTypeNode end
                    writer.WriteEndElement();

                    // CommentNode
                    writer.WriteStartElement("Comment");
                    writer.WriteString(drDw["JXCReceive_Comment"].ToString());
                    writer.WriteEndElement();

                    // FileTypeNodeEnd
                    writer.WriteEndElement();
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return true;
        }

        //<summary>
        //  書込む「送信側」を作成
        //</summary>
        //<param name="writer">Xml記述先</param>
        //<param name="FileData">書込むファイル情報件数</param>
        //<returns></returns>
		private bool WriteSendType(XmlWriter writer, DataSet FileData, ref ErrorList ErrorInfoList)
        {
            // Writes one JXCFileTypeSend element per Send row, sorted by File. IsDeleteSendFile
            // and the backup fields fall back to the default row when empty, while CompressType
            // and IsRetryConnectionError are written as they are. Backup name, folder and
            // extension appear only when the row's IsDataBackup is 'true'.
            string colval = "";

            try
            {
                // デフォルト値取得
                DataSet dsDefaultUserData = new DataSet();
                ReadDefaultJXCData(dsDefaultUserData, ref ErrorInfoList);
                DataRow drDefaultUserData = dsDefaultUserData.Tables[0].Rows[0];

                // 送信以外のデータは抽出しない
                string filter = string.Format("SendOrReceive = '{0}'", SEND_OR_RECEIVE_SEND);

				// Same filter pattern as the receive writer: current rows only, sorted by File.
				foreach (DataRow drDw in FileData.Tables[0].Select(filter , "File ASC"))
                {
                    writer.WriteStartElement("JXCFileTypeSend");

                    writer.WriteStartElement("File");
                    writer.WriteString(((string)drDw["File"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("SendOrReceive");
                    writer.WriteString(((string)drDw["SendOrReceive"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("FormatType");
                    writer.WriteString(((string)drDw["JXC_FormatType"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("DocumentType");
                    writer.WriteString(((string)drDw["JXC_DocumentType"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("DataFileName");
                    writer.WriteString(((string)drDw["JXC_DataFileName"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("CompressType");
                    writer.WriteString(((string)drDw["JXCSend_CompressType"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("IsRetryConnectionError");
                    writer.WriteString(((string)drDw["JXCSend_IsRetryConnectionError"]).Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();

                    writer.WriteStartElement("IsDeleteSendFile");
                    colval = ((string)drDw["JXCSend_IsDeleteSendFile"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCSend_IsDeleteSendFile"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    writer.WriteStartElement("BackupType");

                    writer.WriteStartElement("IsDataBackup");
                    colval = ((string)drDw["JXCSend_IsDataBackup"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCSend_IsDataBackup"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();

                    // As in the receive writer, the row's own value decides here, not the possibly
                    // defaulted one written above.
                    if (drDw["JXCSend_IsDataBackup"].Equals("true"))
                    {
                        writer.WriteStartElement("BackupFileNameType");
                        colval = ((string)drDw["JXCSend_BackupFileNameType"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCSend_BackupFileNameType"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        writer.WriteStartElement("BackupFileName");
                        colval = ((string)drDw["JXCSend_BackupFileName"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCSend_BackupFileName"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        writer.WriteStartElement("SaveFolderName");
                        colval = ((string)drDw["JXCSend_SaveFolderName"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCSend_SaveFolderName"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();

                        writer.WriteStartElement("Extension");
                        colval = ((string)drDw["JXCSend_Extension"]).Trim(WhiteSpaceCollapse);
                        if (string.IsNullOrEmpty(colval))
                        {
                            writer.WriteString((string)drDefaultUserData["JXCSend_Extension"]);
                        }
                        else
                        {
                            writer.WriteString(colval);
                        }
                        writer.WriteEndElement();
                    }

                    writer.WriteEndElement();// BackupTypeNode_End

                    writer.WriteStartElement("Comment");
                    writer.WriteString(drDw["JXCSend_Comment"].ToString());
                    writer.WriteEndElement();

                    writer.WriteEndElement();// FileTypeNode_End
                }
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return true;
        }

        //<summary>
        //  書込む「BOX受信側」を作成
        //</summary>
        //<param name="writer">Xml記述先</param>
        //<param name="FileData">書込むファイル情報件数</param>
        //<returns></returns>
        private bool WriteBoxReceiveType(XmlWriter writer, DataSet FileData, ref ErrorList ErrorInfoList)
        {
            // Writes at most one JXCFileTypeBoxReceive element, and only when at least one Receive
            // row exists. The values come from the first BoxReceive row, or from the whole default
            // row when there is none. A user with only Send files therefore gets no box section,
            // and a box row with no receive row is left out of the file.
            string colval = string.Empty;

            try
            {
                // デフォルト値取得
                DataSet dsDefaultUserData = new DataSet();
                ReadDefaultJXCData(dsDefaultUserData, ref ErrorInfoList);
                DataRow drDefaultUserData = dsDefaultUserData.Tables[0].Rows[0];

                DataTable fileDataTbl = FileData.Tables[0];

                DataRow drSelectedData;
                string fieldName = string.Empty;
                string selectedValue = string.Empty;

                // 受信を取得する
                string filter = string.Format("SendOrReceive = '{0}'", SEND_OR_RECEIVE_RECEIVE);
                // Example: rows Send F1 and BoxReceive give no box section, while a single Receive
                // row R1 gives a box section filled entirely from JXCData.xml.
                if (fileDataTbl.Select(filter).Length > 0)
                {
                    filter = string.Format("SendOrReceive = '{0}'", SEND_OR_RECEIVE_BOX);
                    DataRow[] drBoxData = fileDataTbl.Select(filter);
                    if (drBoxData.Length > 0)
                    {
                        drSelectedData = drBoxData[0];
                    }
                    else
                    {
                        // The default row uses the same JXCBox_ column names, so the code below
                        // reads it like a data row.
                        drSelectedData = drDefaultUserData;
                    }
                }
                else
                {
                    return true;
                }

                string strColumnName = string.Empty;

                writer.WriteStartElement("JXCFileTypeBoxReceive");

                writer.WriteStartElement("File");
                writer.WriteString(SEND_OR_RECEIVE_BOX);
                writer.WriteEndElement();

                writer.WriteStartElement("SendOrReceive");
                writer.WriteString(SEND_OR_RECEIVE_BOX);
                writer.WriteEndElement();

                fieldName = "ReceiveCount";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                // ToString rather than a cast, so DBNull in the chosen row writes ''.
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                fieldName = "ReceiveInformationFileName";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                fieldName = "IsConnectionErrorRetry";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                colval = drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    selectedValue = drDefaultUserData["JXCBox_IsConnectionErrorRetry"].ToString();
                }
                else
                {
                    selectedValue = colval;
                }
                writer.WriteString(selectedValue);
                writer.WriteEndElement();

                writer.WriteStartElement("DeleteDuplicatedType");

                writer.WriteStartElement("IsAppliedDeleteDuplicated");
                colval = drSelectedData["JXCBox_IsAppliedDeleteDuplicated"].ToString().Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    selectedValue = drDefaultUserData["JXCBox_IsAppliedDeleteDuplicated"].ToString();
                }
                else
                {
                    selectedValue = colval;
                }
                
                writer.WriteString(selectedValue);
                writer.WriteEndElement();

                // Here the possibly defaulted value decides, unlike in the send and receive
                // writers: an empty IsAppliedDeleteDuplicated whose default is 'true' still writes
                // IsDeleteDuplicated.
                if (selectedValue.Equals("true"))
                {
                    fieldName = "IsDeleteDuplicated";

                    // フィールド名を生成
                    strColumnName = "JXCBox_" + fieldName;
                    writer.WriteStartElement(fieldName);
                    colval = drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        selectedValue = drDefaultUserData["JXCBox_IsDeleteDuplicated"].ToString();
                    }
                    else
                    {
                        selectedValue = colval;
                    }
                    writer.WriteString(selectedValue);
                    writer.WriteEndElement();
                }

                // Closes DeleteDuplicatedType.
                writer.WriteEndElement();
                
                fieldName = "IsPreprocessing";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                colval = drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    selectedValue = drDefaultUserData["JXCBox_IsPreprocessing"].ToString();
                }
                else
                {
                    selectedValue = colval;
                }
                writer.WriteString(selectedValue);
                writer.WriteEndElement();

                writer.WriteStartElement("MakeReceiveFileType");

                writer.WriteStartElement("IsAppliedAllReceiveFile");
                colval = ((string)drSelectedData["JXCBox_IsAppliedAllReceiveFile"]).Trim(WhiteSpaceCollapse);
                if (string.IsNullOrEmpty(colval))
                {
                    selectedValue = drDefaultUserData["JXCBox_IsAppliedAllReceiveFile"].ToString();
                }
                else
                {
                    selectedValue = colval;
                }
                writer.WriteString(selectedValue);
                writer.WriteEndElement();

                // Same rule for MakeReceiveFileMode: the defaulted IsAppliedAllReceiveFile value
                // decides.
                if (selectedValue.Equals("true"))
                {
                    writer.WriteStartElement("MakeReceiveFileMode");
                    colval = ((string)drSelectedData["JXCBox_MakeReceiveFileMode"]).Trim(WhiteSpaceCollapse);
                    if (string.IsNullOrEmpty(colval))
                    {
                        writer.WriteString((string)drDefaultUserData["JXCBox_MakeReceiveFileMode"]);
                    }
                    else
                    {
                        writer.WriteString(colval);
                    }
                    writer.WriteEndElement();
                }

                writer.WriteEndElement();

                writer.WriteStartElement("NoReceiveFileType");

                fieldName = "IsRetry";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                fieldName = "IsNoReceiveFile";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                fieldName = "IsMakeZeroByteFile";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                // strColumnName still names JXCBox_IsMakeZeroByteFile here; its raw value, without
                // a default, decides whether ZeroByteFileName is written.
                if (drSelectedData[strColumnName].Equals("true"))
                {
                    fieldName = "ZeroByteFileName";

                    // フィールド名を生成
                    strColumnName = "JXCBox_" + fieldName;
                    writer.WriteStartElement(fieldName);
                    writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                    writer.WriteEndElement();
                }   

                writer.WriteEndElement();

                fieldName = "Comment";

                // フィールド名を生成
                strColumnName = "JXCBox_" + fieldName;
                writer.WriteStartElement(fieldName);
                writer.WriteString(drSelectedData[strColumnName].ToString().Trim(WhiteSpaceCollapse));
                writer.WriteEndElement();

                writer.WriteEndElement();
            }
            catch (Exception ex)
            {
                ErrorInfoList.Add(new ErrorInfo(ex));
            }

            return true;
        }
        #endregion

        #region checkFormat

		// URIかどうかをチェックします
		// 
		// 必須項目チェックが先に行われているのでここでは強く入力必須にしている項目はfalse
		// を返すことはない

		private bool IsUriCorrect(string address)
		{
            if (address.Equals(string.Empty))
            {
				return true;
			}

            try
            {
                // UriKind.Absolute makes relative strings throw instead of being accepted.
                Uri u = new Uri(address, UriKind.Absolute);

                // Scheme名チェック
                if (!Uri.CheckSchemeName(u.Scheme))
                {
                    return false;
                }
				// http or httpsかどうかの判定
				if (!u.Scheme.Equals(Uri.UriSchemeHttp) && !u.Scheme.Equals(Uri.UriSchemeHttps))
				{
                    return false;
                }
				
				UriHostNameType retVal = Uri.CheckHostName(u.Host);
				if(retVal.Equals(UriHostNameType.Unknown)) return false;

                return true;
            }
            catch (Exception ex)
            {
				_ = ex.Message.Length;
                return false;
            }
        }

		// 絶対パスのファイルをチェックする。
		// 送信データファイル名のみ絶対パスとして指定することもできる。

        private bool IsAbsoluteFileCorrect(string address)
        {
            // Accepts '' and anything the Uri constructor parses as absolute. Drive paths such as
            // 'C:\dir\f.txt' and UNC paths become file URIs and pass, while relative paths such as
            // 'dir\f.txt' throw and give false.
            if (address.Equals(string.Empty))
            {
                return true;
            }

            try
            {
                Uri u = new Uri(address, UriKind.Absolute);
                return true;
            }
            catch (Exception ex)
            {
				_ = ex.Message.Length;
                return false;
            }
        }

		// ファイル名として成立しているかチェックする。

        private bool IsFileNameCorrect(string address)
        {
            // Accepts ''. Otherwise it builds a FileInfo, whose constructor throws on some
            // malformed paths (giving false). It then rejects the value if its directory part
            // contains an invalid path character or its name part an invalid file-name character.
            // A bare name such as 'a.txt' is resolved against the current directory for the
            // directory part.
            if (address.Equals(string.Empty))
            {
                return true;
            }

            try
            {
                FileInfo fileInfo = new FileInfo(address);

                char[] dwInvalidPathChars = Path.GetInvalidPathChars();
                for (int i = 0; i < dwInvalidPathChars.Length; i++)
                {
                    // DirectoryName is the full directory part after FileInfo has resolved the
                    // path.
                    if (fileInfo.DirectoryName.Contains(dwInvalidPathChars[i]))
                    {
                        return false;
                    }
                }

                char[] dwInvalidFileNameChars = Path.GetInvalidFileNameChars();
                for (int i = 0; i < dwInvalidFileNameChars.Length; i++)
                {
                    if (fileInfo.Name.Contains(dwInvalidFileNameChars[i]))
                    {
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
				_ = ex.Message.Length;
                return false;
            }
        }

		// 使用禁止文字チェック

        private bool containsProhibitedCharacters(string text)
        {
            // Returns true at the first ProhibitedCharacters member found anywhere in the text,
            // e.g. for 'a&b' or 'x:y'.
            string dwProhibitedCharacters = ProhibitedCharacters;

            if (dwProhibitedCharacters.Length > 0)
            {
                for (int i = 0; i < dwProhibitedCharacters.Length; i++)
                {
                    if (text.Contains(dwProhibitedCharacters.Substring(i, 1)))
                    {
                        return true;
                    }
                }
            }

            return false;
        }

		// 全角文字が含まれていれば「true」を返す
		// 半角文字のみならば「false」を返す。

        private bool containsAllCharacters(string text)
        {
            // Null and '' return false. UTF-8 uses one byte per character only for ASCII, so any
            // non-ASCII character, full-width or not, makes the byte count exceed the length:
            // 'abc' gives 3 = 3 and false, 'é' gives 2 > 1 and true.
            if (text == null) return false;
            
            if(text.Equals(string.Empty)) return false;

            if (System.Text.Encoding.UTF8.GetBytes(text).Length == text.Length) return false;

            return true;
        }


		//禁止文字チェック及び任意文字列があるかチェックする
        private bool containsProhibitedCharactersAndSoOn(string text, string extendedProhibitedCharacters)
        {
            // Returns true when the text has a character that is neither a letter nor a digit and
            // is not listed in extendedProhibitedCharacters, so the second argument lists symbols
            // that are let through. Letters and digits are recognized by culture-sensitive
            // CompareTo against 'A' to 'Z' and '0' to '9' after upper-casing. Null or '' gives
            // false.
            if (text == null) return false;
            if (text.Equals(string.Empty)) return false;

            bool bRet = false;
            string pext = string.Empty;
            for (int i = 0; i < text.Length; i++)
            {
                // One upper-cased character, so 'a' and 'A' are treated alike.
                pext = text.Substring(i, 1).ToUpper();

                // 文字列が半角英字の場合は禁止文字は含まれていないとみなす。
                if (0 > pext.CompareTo("A") || pext.CompareTo("Z") > 0 )
                {
                    // 文字列が半角数字の場合は禁止文字は含まれていないとみなす。
                    if (0 > pext.CompareTo("0") || pext.CompareTo("9") > 0 )
                    {
                        // 引数に指定した文字の中に文字列が含まれているか
                        bRet = false;
                        for (int j = 0; j < extendedProhibitedCharacters.Length; j++)
                        {
                            // A listed symbol sets bRet, and that character is then let through.
                            if (pext.CompareTo(extendedProhibitedCharacters.Substring(j, 1)) == 0)
                            {
                                bRet = true;
                            }
                        }

                        // 指定文字列にも全角文字か禁止文字が含まれている。
                        if (!bRet)
                        {
                            return true;
                        }
                    }
                }
            }
            return false;
        }

		/// <summary>
		/// Returns true for non-ASCII text, then for any symbol missing from ProhibitedCharacters,
		/// then for any symbol other than '.'. Traced: 'txt' passes all three passes. 'tx.t' fails
		/// the second because '.' is not in ProhibitedCharacters. 't*t' passes the second because
		/// '*' is listed, but fails the third because '*' is not '.'.
		/// </summary>
		private bool containsProhibitedCharactersOnExtension(string text)
        {
            bool bRet = false;

            // 全角文字のエラーチェック
            bRet = containsAllCharacters(text);
            if (bRet)
            {
                return bRet;
            }

            // 禁止文字チェック
            bRet = containsProhibitedCharactersAndSoOn(text, ProhibitedCharacters);
            if (bRet)
            {
                return bRet;
            }

            // ドットチェック
            bRet = containsProhibitedCharactersAndSoOn(text, ".");

            return bRet;
        }

        /// <summary>
        /// Only the ASCII test applies to URIs; no ASCII symbols are refused.
        /// </summary>
        private bool containsProhibitedCharactersOnUri(string text)
        {
            bool bRet = false;

            // 全角文字のエラーチェック
            bRet = containsAllCharacters(text);
            if (bRet)
            {
                return bRet;
            }

            return false;
        }

        /// <summary>
        /// Same ASCII-only test, applied to specification values.
        /// </summary>
        private bool containsProhibitedCharactersOnSpecification(string text)
        {
            bool bRet = false;

            // 全角文字のエラーチェック
            bRet = containsAllCharacters(text);
            if (bRet)
            {
                return bRet;
            }

            return false;
        }

        /// <summary>
        /// Same ASCII-only test, applied to basic-authentication and proxy credentials.
        /// </summary>
        private bool containsProhibitedCharactersOnBasicAuthorization(string text)
        {
            bool bRet = false;

            // 全角文字のエラーチェック
            bRet = containsAllCharacters(text);
            if (bRet)
            {
                return bRet;
            }

            return false;
        }

        /// <summary>
        /// Builds message text for util's current MessageID: the fixed part always, and the
        /// variable part from the arguments only when _ItemErrOutput is true. Literal
        /// backslash-r-backslash-n sequences in either part become real line breaks. Example: with
        /// the flag off, GetErrorMessages("Alpha") returns just the fixed text.
        /// </summary>
        private string GetErrorMessages(params string[] variables)
        {
            string strMessage = ""; ;
            if (_ItemErrOutput)
            {
                strMessage = string.Format("{0}{1}", util.GetFixedMessage().Replace(@"\r\n", "\r\n"), util.GetVariableMessage(variables).Replace(@"\r\n", "\r\n"));
            }
            else
            {
                strMessage = string.Format("{0}", util.GetFixedMessage().Replace(@"\r\n", "\r\n"));
            }
            
            return strMessage;
        }
		#endregion

        #region 外部からクライアント証明書種別を取得する(Settings)

        /// <summary>
        /// Derives the certificate type from the whole SSLCertificationType element. With
        /// IsSSLCertification 'true', an empty or missing type becomes the PKCS12 entry of
        /// Common.ClientCertificateType; with SSL off, the stored type is returned as is, possibly
        /// ''. If reading throws, the type is ''. If IsSSLCertification itself was never read, for
        /// example because the section is null, SSL counts as off and '' is returned.
        /// </summary>
        private string ClientCertificateSetter(XElement sSLCertificationType)
        {
            string isSSLCertification = null;
            string clientCertificateType = null;
            try
            {
                isSSLCertification = ConvertBoolean(((string)sSLCertificationType.Element("IsSSLCertification")).Trim(WhiteSpaceCollapse));
                clientCertificateType = ((string)sSLCertificationType.Element("ClientCertificateType")).Trim(WhiteSpaceCollapse);
            }
            catch (Exception)
            {
                clientCertificateType = string.Empty;
            }

            if ("true".Equals(isSSLCertification))
            {
                if (!string.IsNullOrEmpty(clientCertificateType))
                {
                    return clientCertificateType;
                }
                else
                {
                    // 未指定の場合はPKCS12ファイルを初期値として割り当てる。
                    return Common.ClientCertificateType[Common.ClientCertificateTypePKCS12File];
                }
            }
            else
            {
                if (!string.IsNullOrEmpty(clientCertificateType))
                {
                    return clientCertificateType;
                }
                else
                {
                    return string.Empty;
                }
            }
        }
        #endregion

        #region ElementReader
        /// <summary>
        /// ReadUserDataで使用する
        /// </summary>
        internal class ElementReader
        {
            // 元要素
            internal string s;
            // 格納先
            internal string d;
            // デフォルト値
            internal object v;
            // 加工命令
            internal Func<XElement, string, object> f;

            /// <summary>
            /// 内容を格納する。
            /// </summary>
            /// <param name="source">要素名</param>
            /// <param name="destination">格納用DataRow</param>
            /// <param name="defaultValue">デフォルト値</param>
            /// <param name="function">加工式(XElement, sourceで指定した要素名)</param>
            internal ElementReader(string source, string destination, object defaultValue, Func<XElement, string, object> function)
            {
                // s is the element name passed to f, d the destination column, v the value stored
                // when f throws, and f the function that turns the section and name into the
                // column value.
                s = source;
                d = destination;
                v = defaultValue;
                f = function;
            }

            /// <summary>
            /// Fills ds column by column in array order. Each reader's function runs in its own
            /// try, so one missing or malformed element stores that reader's default while the rest
            /// are still read. Example: a section without SSLCertificationFileName makes the cast
            /// null and Trim throw, so '' is stored, and the password is still read.
            /// </summary>
            internal static void Read(XElement section, DataRow ds, ElementReader[] relatedNames)
            {
                foreach (ElementReader o in relatedNames)
                {
                    try
                    {
                        ds[o.d] = o.f.Invoke(section, o.s);
                    }
                    catch (Exception)
                    {
                        // エラー格納
                        ds[o.d] = o.v;
                    }
                }
            }
        }
        #endregion
    }
}
