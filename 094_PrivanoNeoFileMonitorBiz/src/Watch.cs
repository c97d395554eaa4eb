/*
 * Runs the file monitor and maintains its setting list. Execute loads the settings through
 * Setting, walks them in monitor-name order and, for each active one, takes the files found in a
 * folder or a single file. Each file is checked for invalid characters, copied into a per-second
 * backup folder under the Neo root, and handed to ExecuteFlow, which starts NeoAfp.exe with built
 * arguments and waits for it to exit. The monitored file is then deleted. The DeleteSetting
 * overloads remove matching rows from the loaded DataSet through DeleteDataSet and SortSetting,
 * then save it with SetSettingList. Messages are logged by id through BusinessLogics.
 */
using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.FileMonitor.Biz
{
    public class Watch
    {
        /// <summary>
        /// Yields the date and time to milliseconds, a hyphen and the monitor name, for example
        /// yyyy/MM/dd HH:mm:ss.fff-M1, passed as RelationId and used for the start and end logs.
        /// </summary>
        const string _relationIdFormat = "{0:yyyy/MM/dd HH:mm:ss.fff}-{1}";

        /// <summary>
        /// Besides being the target value, Target_File doubles as the column name File in
        /// DeleteDataSet.
        /// </summary>
        const string Target_File = "File";  
        const string Target_Folder = "Folder";

        /// <summary>
        /// Evaluated on every access; each backup goes into a timestamped subfolder of this path.
        /// </summary>
        private string Backup_Folder => $"{Privano.Neo.Common.GetNeoRoot()}\\Data\\FileMonitor";

        public void Execute()
        {
            Logging.DebugBegan();

            try
            {
                string messageId = string.Empty;
                DataSet dsSetting = this.InitialSetting();
                // The DataSet is filled in place. The boolean result is not checked, so the loop
                // runs over whatever rows dsSetting holds.
                this.GetSettingList(dsSetting);

                DataView dv = new DataView(dsSetting.Tables[0]);
                // Settings are processed in ascending monitor name, then flow.
                dv.Sort = "FileMonitor Asc, Flow Asc";

                foreach (DataRowView drSetting in dv)
                {
                    string protocol = drSetting[0].ToString();
                    string user = drSetting[2].ToString();
                    string flow = drSetting[1].ToString();
                    string file = drSetting[3].ToString();
                    string fileMonitor = drSetting[4].ToString();
                    // A DBNull here fails the cast, and the outer catch then ends the whole run
                    // with a fatal message.
                    bool bIsActive = (bool)drSetting[5];
                    string target = drSetting[6].ToString();
                    string targetPath = drSetting[7].ToString();
                    bool bIsInputFile = (bool)drSetting[8];
                    string receiveType = drSetting[9].ToString();
                    string errorSettings = drSetting[10].ToString();

                    if (bIsActive)
                    {
                        if (target.Equals(Target_Folder))
                        {
                            // A folder that does not exist is skipped without a message.
                            if (Directory.Exists(targetPath))
                            {
                                try
                                {
                                    // GetFiles without a search option lists only the folder's top
                                    // level, not subfolders.
                                    string[] fileNames = Directory.GetFiles(targetPath);

                                    foreach (string fileName in fileNames)
                                    {
                                        messageId = string.Empty;

                                        // Processing continues after this error. The file is still
                                        // backed up if it exists, but the non-empty messageId
                                        // stops the flow and the delete below.
                                        if (!IsFileNameCorrect(fileName))
                                        {
                                            messageId = "10205110";
                                            PutError(messageId, new[] { flow, fileMonitor, fileName });
                                        }

                                        if (File.Exists(fileName))
                                        {
                                            // For monitor M1 and file a.txt, the backup becomes
                                            // <root>\Data\FileMonitor\<yyyyMMddHHmmss>\M1_a.txt.
                                            string backup_FolderPath = Path.Combine(this.Backup_Folder, DateTime.Now.ToString("yyyyMMddHHmmss"));
                                            string backupFileName = $"{fileMonitor}_{Path.GetFileName(fileName)}";

                                            string backupFileName_Path = Path.Combine(backup_FolderPath, backupFileName);
                                            string alertFileName = fileName;

                                            // Here continue moves on to the next file of the
                                            // folder.
                                            if (!IsFileNameCorrect(backupFileName_Path))
                                            {
                                                messageId = "10205116";
                                                PutError(messageId, new[] { flow, fileMonitor, backupFileName_Path });
                                                continue;
                                            }

                                            //バックアップ先のディレクトリが存在しなければ作る
                                            try
                                            {
                                                Directory.CreateDirectory(backup_FolderPath);
                                                // File.Copy does not overwrite, so a backup name
                                                // already present for the same second lands in the
                                                // catch with 30201603, and the flow is skipped.
                                                File.Copy(fileName, backupFileName_Path);
                                            }
                                            catch (Exception ex)
                                            {
                                                Logging.DebugException(ex);
                                                messageId = "30201603";
                                                PutError(messageId, new string[] { flow, fileMonitor, fileName, ex.Message });
                                            }

                                            // The flow runs only when neither the name check nor
                                            // the backup set a message id.
                                            if (string.IsNullOrEmpty(messageId))
                                            {
                                                // ExecuteFlow returns nothing, so the monitored file
                                                // is deleted whatever the flow's exit code.
                                                this.ExecuteFlow(protocol, flow, user, file, fileMonitor, receiveType, errorSettings, bIsInputFile, fileName, backupFileName_Path);

                                                try
                                                {
                                                    //対象ファイル削除
                                                    if (File.Exists(alertFileName))
                                                    {
                                                        File.Delete(alertFileName);
                                                    }
                                                }
                                                catch (Exception ex)
                                                {
                                                    Logging.DebugException(ex);
                                                    messageId = "30201604";
                                                    PutError(messageId, new string[] { flow, fileMonitor, alertFileName, ex.Message });
                                                }
                                            }
                                        }
                                    }
                                }
                                catch (Exception ex)
                                {
                                    // Any exception above, including one for a single file, ends
                                    // the remaining files of this folder and moves on to the next
                                    // setting.
                                    Logging.DebugException(ex);
                                    messageId = "30201606";
                                    PutError(messageId, new string[] { flow, fileMonitor, targetPath, ex.Message });
                                }
                            }
                        }
                        else if (target.Equals(Target_File))
                        {
                            // The single-file branch repeats the folder steps for the path in
                            // column 7.
                            messageId = string.Empty;

                            if (!IsFileNameCorrect(targetPath))
                            {
                                messageId = "10205111";
                                PutError(messageId, new[] { flow, fileMonitor, targetPath });
                            }

                            if (File.Exists(targetPath))
                            {
                                string backup_FolderPath = Path.Combine(this.Backup_Folder, DateTime.Now.ToString("yyyyMMddHHmmss"));
                                string backupFileName = $"{fileMonitor}_{Path.GetFileName(targetPath)}";

                                string backupFileName_Path = Path.Combine(backup_FolderPath, backupFileName);
                                string alertFileName = targetPath;

                                if (!IsFileNameCorrect(backupFileName_Path))
                                {
                                    messageId = "10205116";
                                    PutError(messageId, new[] { flow, fileMonitor, backupFileName_Path });
                                    // Inside the settings loop, this continue skips to the next
                                    // setting row.
                                    continue;
                                }

                                //バックアップ先のディレクトリが存在しなければ作る
                                try
                                {
                                    Directory.CreateDirectory(backup_FolderPath);
                                    File.Copy(targetPath, backupFileName_Path);
                                }
                                catch (Exception ex)
                                {
                                    Logging.DebugException(ex);
                                    messageId = "30201603";
                                    PutError(messageId, new string[] { flow, fileMonitor, targetPath, ex.Message });
                                }

                                if (string.IsNullOrEmpty(messageId))
                                {
                                    // As in the folder branch, the file passes to the flow with
                                    // its backup path and is deleted afterwards.
                                    this.ExecuteFlow(protocol, flow, user, file, fileMonitor, receiveType, errorSettings, bIsInputFile, targetPath, backupFileName_Path);

                                    try
                                    {
                                        if (File.Exists(alertFileName))
                                        {
                                            File.Delete(alertFileName);
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        Logging.DebugException(ex);
                                        messageId = "30201604";
                                        PutError(messageId, new string[] { flow, fileMonitor, alertFileName, ex.Message });
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                // Only exceptions outside the per-folder try reach here, and they stop the whole
                // run.
                PutFatal("30201605", new[] {
                    Resources.Statements.ClassName,
                    Resources.Statements.MethodExecute,
                    ex.Message
                });
            }
        }


        /// <summary>
        /// Builds the NeoAfp.exe command line from the setting and the flow's type, logs the start,
        /// runs the process until it exits, and logs the end by exit code. It reports nothing to
        /// the caller.
        /// </summary>
        public void ExecuteFlow(string protocol, string flow, string user, string file, string fileMonitor, string receiveType, string errorSettings, bool isInputFile, string monFilename, string backupFileName)
        {
            Logging.DebugBegan();

            try
            {
                string messageId = string.Empty;

                //AFPをNeo起動条件で起動する引数を作る
                string nAFPExe = Privano.Neo.Common.GetAssembly("NeoAfp.exe");

                // Without the executable, an error is logged and no process is started. The caller
                // still deletes the monitored file.
                if (!File.Exists(nAFPExe))
                {
                    messageId = "30001210";
                    BusinessLogics.PutError(messageId);
                    return;
                }

                string Arguments = string.Empty;
                // Compared case-insensitively through ToUpper. A BOX setting passes User, File and
                // Mode instead of Flow.
                if (file.ToUpper().Equals("BOX"))
                {
                    Arguments += string.Format("-{0} \"{1}\" ", "User", EscapeArgument(user));
                    Arguments += string.Format("-{0} \"{1}\" ", "File", EscapeArgument(file));
                    Arguments += string.Format("-{0} \"{1}\" ", "Mode", EscapeArgument(errorSettings));
                }
                else
                {
                    Arguments += string.Format("-{0} \"{1}\" ", "Flow", EscapeArgument(flow));
                }

                string sInFile = string.Empty;
                // By default the monitored path itself is the input file, and only when the
                // setting asks for input.
                if (isInputFile)
                {
                    sInFile = monFilename;
                }

                // The flow's type, looked up by flow name, decides which extra arguments are
                // added.
                var appFlowTypes = new Neo.Afp.DataAccess.AfpDa().GetApplicationFlowType(flow);

                switch (appFlowTypes)
                {
                    case ApplicationFlowTypes.ApplicationFlowType_Transmit:
                        {
                            // A transmit flow gets the receive type and error mode. For a BOX
                            // setting, Mode is then passed twice.
                            Arguments += string.Format("-{0} \"{1}\" ", "ReceiveType", EscapeArgument(receiveType));
                            Arguments += string.Format("-{0} \"{1}\" ", "Mode", EscapeArgument(errorSettings));
                        }
                        break;
                    case ApplicationFlowTypes.ApplicationFlowType_ReceivedFileInput:
                        {
                            if (isInputFile)
                            {
                                // For this flow type, the input becomes the backup copy rather
                                // than the monitored file, which Execute deletes after the flow.
                                Arguments += string.Format("-{0} \"{1}\" ", "IsStockUntreatedFile", "On");
                                sInFile = backupFileName;
                            }
                        }
                        break;
                    // The remaining flow types add no arguments of their own.
                    case ApplicationFlowTypes.ApplicationFlowType_Express:
                        break;
                    case ApplicationFlowTypes.ApplicationFlowType_ES:
                        break;
                    case ApplicationFlowTypes.ApplicationFlowType_Proofing:
                        break;
                }
                if (!string.IsNullOrEmpty(sInFile))
                {
                    // Each argument is written as -Name "value" followed by a space, so values are
                    // escaped for the quoting rules of the process command line.
                    Arguments += string.Format("-{0} \"{1}\" ", "InFile", EscapeArgument(sInFile));
                }

                //実行関連付けIDは渡す
                string actionRelationId = string.Format(_relationIdFormat, System.DateTime.Now, fileMonitor);
                // For example, a transmit flow F1 with input gives -Flow "F1" -ReceiveType "All"
                // -Mode "start" -InFile "<path>" -RelationId "<id>", followed by the fixed
                // switches.
                Arguments += string.Format("-{0} \"{1}\" ", "RelationId", EscapeArgument(actionRelationId));

                // Each fixed switch carries its own leading space after the trailing space of the
                // previous argument.
                Arguments += " -ExclusiveControl wait";
                Arguments += " -Clean off";

                //AFP起動バッチを起動する
                var psi = new ProcessStartInfo(nAFPExe)
                {
                    CreateNoWindow = true,
                    WindowStyle = ProcessWindowStyle.Hidden,
                    UseShellExecute = false,
                    Arguments = Arguments
                };

                // The start is logged under the same relation id before the process is started, so
                // the end log below can be matched to it.
                messageId = "30201501";
                BusinessLogics.PutStartLog(user, actionRelationId, messageId, new[] { flow, fileMonitor });

                var proc = Process.Start(psi);

                // Polls without blocking and calls Utility.DoEvents on each pass until the process
                // has exited.
                do
                {
                    Utility.DoEvents();
                } while ((!proc.HasExited) && (!proc.WaitForExit(0)));

                int exitCode = proc.ExitCode;

                bool bStatus = false;
                // Exit code 0 is logged as success with 30201001. Any other code is logged as
                // failure with 30201002, along with the code.
                if (exitCode == 0)
                {
                    messageId = "30201001";
                    bStatus = true;
                }
                else
                {
                    messageId = "30201002";
                    bStatus = false;
                }

                BusinessLogics.PutEndExecution(actionRelationId, messageId, exitCode, bStatus);

            }
            catch (Exception ex)
            {
                // Exceptions, such as a failing Process.Start, are only written to the debug log,
                // and no end log is written.
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Doubles backslashes that precede a quote and escapes the quote, then doubles trailing
        /// backslashes so the closing quote is not escaped. For example, a"b becomes a\"b, and
        /// C:\dir\ becomes C:\dir\\. Null and empty values are returned unchanged.
        /// </summary>
        private static string EscapeArgument(string value)
        {
            if (string.IsNullOrEmpty(value))
                return value;
            string escaped = Regex.Replace(value, @"(\\*)""", @"$1$1\""");
            return Regex.Replace(escaped, @"(\\+)$", @"$1$1");
        }

        /// <summary>
        /// Returns the empty setting DataSet that the GetSettingList overloads fill.
        /// </summary>
        public DataSet InitialSetting()
        {
            Logging.DebugBegan();

            Setting setting = new Setting();
            return setting.InitialSetting();
        }

        /// <summary>
        /// The shorter overloads pass empty strings for the omitted filters, and the full overload
        /// treats an empty filter as not given.
        /// </summary>
        public bool DeleteSetting(string protocol, string user)
        {
            Logging.DebugBegan();

            return DeleteSetting(protocol, user, string.Empty, string.Empty, string.Empty);
        }

        public bool DeleteSetting(string protocol, string user, string file)
        {
            Logging.DebugBegan();

            return DeleteSetting(protocol, user, file, string.Empty, string.Empty);
        }

        public bool DeleteSetting(string protocol, string user, string file, string flow)
        {
            Logging.DebugBegan();

            return DeleteSetting(protocol, user, file, flow, string.Empty);
        }

        /// <summary>
        /// Collects, for each deleted row, the flow name from Setting.GetFlowName and the monitor
        /// name, for the info messages logged after saving.
        /// </summary>
        private class DeleteInfo
        {
            public string flow;
            public string schedule;
        }

        /// <summary>
        /// Loads, removes, then saves. Any false step returns false before messages are logged. If
        /// every filter is empty, nothing is removed, but the list is still saved and true is
        /// returned.
        /// </summary>
        public bool DeleteSetting(string protocol, string user, string file, string flow, string fileMonitor)
        {
            Logging.DebugBegan();

            DataSet dsSetting = this.InitialSetting();
            bool bRetval = false;
            try
            {
                //ファイルの設定を取得する
                if (!this.GetSettingList(dsSetting))
                    return bRetval;

                //削除する対象設定をDataSetから削除する。その際に設定の実行名を取得しておく
                ArrayList messageList = new ArrayList();
                // Rows are deleted only in the in-memory DataSet, and nothing is stored until
                // SetSettingList succeeds.
                if (!this.DeleteDataSet(dsSetting, protocol, user, file, flow, fileMonitor, messageList))
                    return bRetval;

                //ファイルの設定を更新する
                if (!this.SetSettingList(dsSetting))
                    return bRetval;

                // Logs one info message per removed row, only after the save has succeeded.
                for (int i = 0; i < messageList.Count; i++)
                {
                    PutInfo("10205002", new string[] { ((DeleteInfo)messageList[i]).flow, ((DeleteInfo)messageList[i]).schedule });
                }

                bRetval = true;

            }
            catch(Exception ex)
            {
                Logging.DebugException(ex);
                PutError("10205052", new string[] { flow, fileMonitor, ex.Message });
                // After logging 10205052, the exception is rethrown to the caller. The finally
                // block still disposes the DataSet.
                throw ex;
            }
            finally
            {
                dsSetting.Dispose();
            }
            return bRetval;
        }

        /// <summary>
        /// BusinessLogics.GetCommon runs first. The list is loaded only when CheckExpiration
        /// passes, and any exception yields false.
        /// </summary>
        public bool GetSettingList(DataSet dsSetting)
        {
            Logging.DebugBegan();

            bool bRet = false;
            BusinessLogics.GetCommon();

            try
            {
                Setting setting = new Setting();

                if(setting.CheckExpiration())
                bRet = setting.GetSettingList(dsSetting);

            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return bRet;
        }

        /// <summary>
        /// Same gate as above, passing bIsValidate through with false as the third argument.
        /// </summary>
        public bool GetSettingList(DataSet dsSetting, bool bIsValidate)
        {
            Logging.DebugBegan();

            bool bRet = false;
            BusinessLogics.GetCommon();

            try
            {
                Setting setting = new Setting();
                if (setting.CheckExpiration())
                    bRet = setting.GetSettingList(dsSetting, bIsValidate, false);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return bRet;
        }

        /// <summary>
        /// Unlike the two overloads above, this does not call GetCommon or CheckExpiration and lets
        /// exceptions propagate.
        /// </summary>
        public bool GetSettingList(DataSet dsSetting, string protocol, string user, string file, string flow, string fileMonitor)
        {
            Logging.DebugBegan();

            Setting setting = new Setting();
            return setting.GetSettingList(dsSetting, protocol, user, file, flow, fileMonitor);
        }

        public bool SetSettingList(DataSet dsSetting)
        {
            Logging.DebugBegan();

            Setting setting = new Setting();
            return setting.SetSettingList(dsSetting);
        }

        /// <summary>
        /// Returns the monitor name of the first row that matches, or an empty string when loading
        /// fails or nothing matches.
        /// </summary>
        public string GetName(string user, string file, string flow)
        {
            Logging.DebugBegan();

            DataSet dsSetting = this.InitialSetting();
            string name = string.Empty;
            try
            {
                if (!this.GetSettingList(dsSetting))
                    return name;

                DataView dv = new DataView(dsSetting.Tables["Setting"]);
                string filter = string.Empty;
                // A flow, when given, takes precedence, and file is used only when flow is empty.
                if (!string.IsNullOrEmpty(flow))
                {
                    filter = string.Format("User = '{0}' AND Flow = '{1}'", EscapeFilterValue(user), EscapeFilterValue(flow));
                }
                else
                {
                    filter = string.Format("User = '{0}' AND File = '{1}'", EscapeFilterValue(user), EscapeFilterValue(file));
                }
                dv.RowFilter = filter;
                // With no matching row, dv[0] throws, the catch logs it, and name stays empty.
                name = Common.TryParseString(dv[0]["FileMonitor"]);
                dv.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                dsSetting.Dispose();
            }
            return name;
        }

        /// <summary>
        /// Doubles single quotes so a value stays inside its quoted filter literal, for example a'b
        /// becomes a''b. Null passes through as null.
        /// </summary>
        private static string EscapeFilterValue(string value)
        {
            return value?.Replace("'", "''");
        }

        /// <summary>
        /// Applies exactly one filter level, the first non-empty of fileMonitor, flow, file or
        /// user, marks the matching rows deleted, and records them in messageList.
        /// </summary>
        private bool DeleteDataSet(DataSet dsSetting, string protocol, string user, string file, string flow, string fileMonitor, ArrayList messageList)
        {
            Logging.DebugBegan();

            bool bRetval = false;
            Setting setting = new Setting();
            string fliowName = string.Empty;

            try
            {
                DataTable dtSetting = dsSetting.Tables[0];
                //実数に昇順で削除していくと、対象行が削除されることによって
                //行番号がずれて、意図しない行番号の行が削除されてしまう。
                //そのため、並びを逆順にしておいて、行番号の後ろから削除する。
                //さらにその後、実数に影響のない削除を行う
                if (!this.SortSetting(dtSetting, false))
                    return bRetval;
                
                //削除順序は、特定→ユーザ→全て の順にする
                if (!string.IsNullOrEmpty(fileMonitor))
                {
                    for (int index = dtSetting.Rows.Count - 1; index > -1; index--)
                    {
                        DataRow dr = dtSetting.Rows[index];
                        
                        // A row with an empty File column is identified by user and flow, and any
                        // other row by user and file, each together with the monitor name.
                        if (string.IsNullOrEmpty(Common.TryParseString(dr[Target_File])))
                        {
                            if (Common.TryParseString(dr["User"]).Equals(user)
                                && Common.TryParseString(dr["Flow"]).Equals(flow)
                                && Common.TryParseString(dr["FileMonitor"]).Equals(fileMonitor))
                            {
                                fliowName = setting.GetFlowName(dr["Flow"].ToString(), dr["User"].ToString(), dr[Target_File].ToString());
                                DeleteInfo info = new DeleteInfo();
                                info.flow = fliowName;
                                info.schedule = dr["FileMonitor"].ToString();
                                messageList.Add(info);
                                dr.Delete();
                                // A monitor name removes at most one row, since the loop stops at
                                // the first match.
                                break;
                            }
                        }
                        else
                        {
                            if (Common.TryParseString(dr["User"]).Equals(user)
                                && Common.TryParseString(dr[Target_File]).Equals(file)
                                && Common.TryParseString(dr["FileMonitor"]).Equals(fileMonitor))
                            {
                                fliowName = setting.GetFlowName(dr["Flow"].ToString(), dr["User"].ToString(), dr[Target_File].ToString());
                                DeleteInfo info = new DeleteInfo();
                                info.flow = fliowName;
                                info.schedule = dr["FileMonitor"].ToString();
                                messageList.Add(info);
                                dr.Delete();
                                break;
                            }
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(flow))
                {
                    // The flow, file and user levels remove every matching row, scanning from the
                    // end.
                    for (int index = dtSetting.Rows.Count - 1; index > -1; index--)
                    {
                        DataRow dr = dtSetting.Rows[index];

                        if (Common.TryParseString(dr["User"]).Equals(user)
                            && Common.TryParseString(dr["Flow"]).Equals(flow))
                        {
                            fliowName = setting.GetFlowName(dr["Flow"].ToString(), dr["User"].ToString(), dr[Target_File].ToString());
                            DeleteInfo info = new DeleteInfo();
                            info.flow = fliowName;
                            info.schedule = dr["FileMonitor"].ToString();
                            messageList.Add(info);
                            dr.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(file))
                {
                    for (int index = dtSetting.Rows.Count - 1; index > -1; index--)
                    {
                        DataRow dr = dtSetting.Rows[index];

                        if (Common.TryParseString(dr["User"]).Equals(user)
                            && Common.TryParseString(dr[Target_File]).Equals(file))
                        {
                            fliowName = setting.GetFlowName(dr["Flow"].ToString(), dr["User"].ToString(), dr[Target_File].ToString());
                            DeleteInfo info = new DeleteInfo();
                            info.flow = fliowName;
                            info.schedule = dr["FileMonitor"].ToString();
                            messageList.Add(info);
                            dr.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(user))
                {
                    for (int index = dtSetting.Rows.Count - 1; index > -1; index--)
                    {
                        DataRow dr = dtSetting.Rows[index];

                        if (Common.TryParseString(dr["User"]).Equals(user))
                        {
                            fliowName = setting.GetFlowName(dr["Flow"].ToString(), dr["User"].ToString(), dr[Target_File].ToString());
                            DeleteInfo info = new DeleteInfo();
                            info.flow = fliowName;
                            info.schedule = dr["FileMonitor"].ToString();
                            messageList.Add(info);
                            dr.Delete();
                        }
                    }
                }

                //念の為元に戻しておく
                if (!this.SortSetting(dtSetting, true))
                    return bRetval;

                // True is returned even when no row matched.
                bRetval = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return bRetval;
        }

        /// <summary>
        /// Reorders the rows of data in place by the five key columns and returns false on any
        /// exception.
        /// </summary>
        private bool SortSetting(DataTable data, bool bSortAsc)
        {
            bool bRetval = false;
            try
            {

                // Clone copies only the schema, so sortedDT starts empty and receives rows in view
                // order.
                DataTable sortedDT = data.Clone();
                DataView dv = new DataView(data);
                string sort = string.Empty;
                if (bSortAsc)
                {
                    sort = "Protocol, User, File, Flow, FileMonitor";
                }
                else
                {
                    sort = "Protocol DESC, User DESC, File DESC, Flow DESC, FileMonitor DESC";
                }
                dv.Sort = sort;

                // A DataView shows current rows by default, so rows already marked deleted are not
                // imported, and they disappear from the table after the Clear and Merge below.
                foreach (DataRowView row in dv)
                    sortedDT.ImportRow(row.Row);

                // Clearing and merging keeps the same DataTable object, which the caller's DataSet
                // still holds.
                data.Clear();
                data.Merge(sortedDT);

                bRetval = true;
            }
            catch (Exception ex)
            {
                // The message is discarded, and only false reports the failure.
                var msg = ex.Message;
                bRetval = false;
            }
            return bRetval;
        }

        /// <summary>
        /// ファイルパス部分にファイル名として無効な文字がないかチェックする
        /// </summary>
        /// <param name="address">対象ファイルパス</param>
        protected bool IsFileNameCorrect(string address)
        {
            // An empty path counts as valid. A null address throws here, outside the try.
            if (address.Equals(string.Empty))
                return true;
            try
            {
                // The FileInfo constructor throws on malformed paths, and the catch turns that
                // into false.
                FileInfo file = new FileInfo(address);

                char[] invalidch = Path.GetInvalidPathChars();
                for (int index = 0; index < invalidch.Length; index++)
                {
                    // The directory part is checked against invalid path characters and the name
                    // against invalid file-name characters. A root path gives a null
                    // DirectoryName, which the catch also turns into false.
                    if (file.DirectoryName.Contains(invalidch[index]))
                        return false;
                }
                char[] invalidch1 = Path.GetInvalidFileNameChars();
                for (int index = 0; index < invalidch1.Length; index++)
                {
                    if (file.Name.Contains(invalidch1[index]))
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                var msg = ex.Message.Length;
                return false;
            }
        }

        /// <summary>
        /// These three wrappers pass the message id and its values straight to BusinessLogics.
        /// </summary>
        public static void PutFatal(string id, params string[] variables)
        {
            BusinessLogics.PutFatal(id, variables);
        }

        public static void PutError(string id, params string[] variables)
        {
            BusinessLogics.PutError(id, variables);
        }

        public static void PutInfo(string id, params string[] variables)
        {
            BusinessLogics.PutInfo(id, variables);
        }
    }
}
