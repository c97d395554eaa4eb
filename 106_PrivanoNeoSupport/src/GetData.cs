/*
 * Builds a support ZIP archive from the Neo data root. It holds chosen log, settings and data
 * paths, plus temporary text files that describe the machine, the user and recent Windows event
 * log entries. Execute picks the archive path and passes a fixed list of relative paths to
 * CompressFile. CompressFile walks them through DirectorySearch, DirectorySearchXML or
 * XmlRetrieval and then runs the machine, user and event log collectors. Each item added is first
 * recorded as a line in log.txt through Log, and that manifest is compressed last. The shared flg
 * property gates every step: failures clear it, loops stop on it, and Execute uses it with DelFlg
 * to decide whether to remove the partial archive.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Security.Principal;
using System.Text;
using System.Threading;
using Privano.Neo;
using Privano.Neo.Support.Resources;
using Privano.Neo.LicenseUtility;
using System.Management;

namespace Privano.Neo.Support{
    public class GetData
    {
        /// <summary>
        /// Key looked up in the system settings by WindowsLog to get the name of the extra event
        /// log to collect.
        /// </summary>
        private const string NeoName = "NeoName";
        
        /// <summary>
        /// Continue flag shared by all steps. Nothing in this class sets it to true, and every loop
        /// breaks and every collector skips its output when it is false. The caller must therefore
        /// set it before Execute for anything to be collected; failures clear it.
        /// </summary>
        public bool flg { get; set; }
        /// <summary>
        /// Set to true by the folder, archive and manifest failures in CompressFile, and to false
        /// by the temp-file delete failures in the collectors. Execute removes the archive and
        /// manifest only when both this and flg are false.
        /// </summary>
        public bool DelFlg { get; set; }
        /// <summary>
        /// Manifest file name, relative to DataDirectory. It is set by Execute, so Log and
        /// CompressFile depend on Execute having run first.
        /// </summary>
        private string LogFile;
        /// <summary>
        /// Evaluated again on every access rather than cached, so all paths follow whatever
        /// Common.GetNeoRoot returns at that moment.
        /// </summary>
        private string DataDirectory { get { return Common.GetNeoRoot(); } }
        /// <summary>
        /// ログ機能をセットする
        /// </summary>
        /// <returns></returns>
        public Logging NeoLog { get { return _neoLog; } set { _neoLog = value; } }
        /// <summary>
        /// Shared operation log record; OperationLog overwrites its time, ID and status before each
        /// append.
        /// </summary>
        private Logging _neoLog = new Logging();
        /// <summary>
        /// Archive writer used for every add; Execute replaces it with a fresh instance before each
        /// run.
        /// </summary>
        private FileCompress exec = new FileCompress();

        public GetData()
        {
            
        }
        /// <summary>
        /// フロー実行
        /// </summary>
        /// <param name="OutPutDirectory"></param>
        public void Execute(string OutPutDirectory)
        {
            Logging.DebugBegan();
            // Paths relative to the data root, visited in this order; each may be a file, a folder
            // or missing.
            string[] sourceFiles = new string[5];
            string fileName = String.Empty;
            // With a null or empty output directory the archive goes into the data root itself, as
            // DataDirectory\acmsliteneo_support.zip.
            if (String.IsNullOrEmpty(OutPutDirectory))
            {
                fileName = String.Format(@"{0}\acmsliteneo_support.zip", DataDirectory);
            }
            else
            {
                fileName = String.Format(@"{0}\acmsliteneo_support.zip", OutPutDirectory);
            }
            LogFile = @"log.txt";
            sourceFiles[0] = @"Log";
            sourceFiles[1] = @"Settings";
            // Data\JX and Data\ZGN are matched by full path in CompressFile and get XML-only
            // handling instead of a full recursive copy.
            sourceFiles[2] = @"Data\JX";
            sourceFiles[3] = @"System.settings";
            sourceFiles[4] = @"Data\ZGN";
            exec = new FileCompress();
            this.CompressFile(fileName, sourceFiles);
            string LogFilePath = String.Format(@"{0}\{1}", DataDirectory, LogFile);
            // Cleanup after a failed run: flg false means collection stopped, and the archive and
            // manifest are removed unless DelFlg is true. Each delete has its own try, so one
            // failure does not skip the other.
            if (!flg && !DelFlg)
            {
                try
                {
                    if (File.Exists(fileName))
                    {
                        File.Delete(fileName);
                    }
                }
                catch (Exception ex)
                {
                    OperationLog(Logging.OperationStatusType.NG, "10105001", new string[] { fileName, ex.Message });
                }
                try
                {
                    if (File.Exists(LogFilePath))
                    {
                        File.Delete(LogFilePath);
                    }
                }
                catch (Exception ex)
                {
                    OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { fileName, ex.Message });
                }
            }

        }

        /// <summary>
        /// ZIPの作成
        /// </summary>
        /// <param name="filename"></param>
        /// <param string="sourceFiles">圧縮するファイル パスの配列</param>
        private void CompressFile(string filename, string[] sourceFiles)
        {
            Logging.DebugBegan();
            string log = string.Empty;
            string LogFilePath = String.Format(@"{0}\{1}", DataDirectory, LogFile);
            try
            {
                Common cm = Common.GetInstance();
                // Removes an archive left by an earlier run so the new one starts empty, then has
                // Common check the archive's folder. A failure here clears flg, so the loop below
                // adds nothing.
                if (File.Exists(filename))
                {
                    File.Delete(filename);
                }
                FileInfo fi = new FileInfo(filename);
                String out1 = string.Empty;
                cm.CheckFolder(fi.DirectoryName.ToString(), Privano.Neo.Support.Resources.Statements.Title.ToString(), ref out1);
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105001", new string[] { filename, ex.Message });
                flg = false;
                DelFlg = true;
            }
            try
            {
                //整理したログファイルが作成されていたら削除
                if (File.Exists(LogFilePath))
                {
                    File.Delete(LogFilePath);
                }
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { filename, ex.Message });
                flg = false;
                DelFlg = true;
            }
            try
            {
                // Each entry is treated as a file, a missing path or a folder. Files are added
                // directly by their relative path, missing ones get a 'does not exist' manifest
                // line, and folders are dispatched below.
                foreach (string sourceFile in sourceFiles)
                {
                    if (!flg)
                    {
                        break;
                    }
                    string fileSearch = String.Format(@"{0}\{1}", DataDirectory, sourceFile);
                    if (File.Exists(fileSearch))
                    {
                        DateTime dt = File.GetLastWriteTime(fileSearch);
                        // Manifest line format, used for every item added: last write time as
                        // yyyy/MM/dd HH:mm:ss, a tab, the full path, then CRLF.
                        log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, sourceFile);
                        this.Log(log);
                        exec.Compress(filename, sourceFile);
                    }
                    else if (!Directory.Exists(fileSearch))
                    {
                        log = String.Format(@"{0}\{1}"+ "\tは存在しません。\r\n", DataDirectory, sourceFile);
                        this.Log(log);
                    }
                    else
                    {
                        DateTime dt = Directory.GetLastWriteTime(fileSearch);
                        log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, sourceFile);
                        this.Log(log);
                        String DataJX = String.Format(@"{0}\Data\JX", DataDirectory);
                        String DataZGN = String.Format(@"{0}\Data\ZGN", DataDirectory);
                        // Comparison is exact and case-sensitive against DataDirectory\Data\JX and
                        // DataDirectory\Data\ZGN. JX gets only its top-level .xml files, ZGN gets
                        // .xml files from every level, and any other folder is copied fully.
                        if (!fileSearch.Equals(DataJX) && !fileSearch.Equals(DataZGN))
                        {
                            DirectorySearch(filename, sourceFile);
                        }
                        else if (fileSearch.Equals(DataJX))
                        {
                            XmlRetrieval(filename, sourceFile);
                        }
                        else if (fileSearch.Equals(DataZGN))
                        {
                            DirectorySearchXML(filename, sourceFile);
                        }
                    }
                }
                // When the loop ends without an exception, the collectors run even if flg was
                // cleared; each checks flg itself before writing.
                this.MachineInformation(filename);
                this.UserInformation(filename);
                this.WindowsLog(filename);
                // log.txt is added last so it lists everything added before it, then the working
                // copy is deleted.
                if (flg)
                {
                    exec.Compress(filename, LogFile);
                    try
                    {
                        //サポートブレスデータZIPファイル作成のため整理したログファイル
                        if (File.Exists(LogFilePath))
                        {
                            File.Delete(LogFilePath);
                        }
                    }
                    catch (Exception ex)
                    {
                        OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { filename, ex.Message });
                        flg = false;
                        DelFlg = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions rethrown by the folder walkers and collectors end here. DelFlg is
                // left as it was, so Execute's cleanup depends on earlier failures.
                OperationLog(Logging.OperationStatusType.NG, "10105002", new string[] { filename, ex.Message });
                flg = false;
                return;
            }
        }
        /// <summary>
        /// ディレクトリの再帰呼び出し
        /// </summary>
        /// <param name="filename"></param>
        /// <param name="sourceFile"></param>
        private void DirectorySearch(string filename, string sourceFile)
        {
            Logging.DebugBegan();
            DateTime dt;
            string log;
            String fileSearch = String.Format(@"{0}\{1}", DataDirectory, sourceFile);
            try
            {
                // A folder's files are added before its subfolders are visited, each by its path
                // relative to the data root, e.g. Log\sub\a.txt.
                foreach (string f in Directory.GetFiles(fileSearch))
                {
                    if (!flg)
                    {
                        break;
                    }
                    dt = File.GetLastWriteTime(f);
                    FileInfo newf = new FileInfo(f);
                    string file = String.Format(@"{0}\{1}", sourceFile, newf.Name);
                    log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, file);
                    this.Log(log);
                    exec.Compress(filename, file);
                }
                // Each subfolder gets its own manifest line and is then walked recursively with
                // the extended relative path.
                foreach (string d in Directory.GetDirectories(fileSearch))
                {
                    if (!flg)
                    {
                        break;
                    }
                    dt = Directory.GetLastWriteTime(d);
                    DirectoryInfo newd = new DirectoryInfo(d);
                    string sFile = String.Format(@"{0}\{1}", sourceFile, newd.Name);
                    log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, sFile);
                    this.Log(log);
                    DirectorySearch(filename, sFile);
                }
            }
            catch (IOException ex)
            {
                // Errors go up to CompressFile's outer catch, which logs them under 10105002.
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// ディレクトリの再帰呼び出し
        /// </summary>
        /// <param name="filename"></param>
        /// <param name="sourceFile"></param>
        private void DirectorySearchXML(string filename, string sourceFile)
        {
            Logging.DebugBegan();
            DateTime dt;
            string log;
            String fileSearch = String.Format(@"{0}\{1}", DataDirectory, sourceFile);
            try
            {
                // Only whether the folder has any file matters. On the first file, XmlRetrieval
                // handles the whole folder and the break ends the loop, so a folder with three
                // files is scanned once and an empty folder is skipped.
                foreach (string f in Directory.GetFiles(fileSearch))
                {
                    if (!flg)
                    {
                        break;
                    }
                    FileInfo newf = new FileInfo(f);
                    XmlRetrieval(filename, sourceFile);
                    break;
                }
                // Unlike DirectorySearch, every level is searched for .xml files, but non-XML
                // files are never added.
                foreach (string d in Directory.GetDirectories(fileSearch))
                {
                    if (!flg)
                    {
                        break;
                    }
                    dt = Directory.GetLastWriteTime(d);
                    DirectoryInfo newd = new DirectoryInfo(d);
                    string sFile = String.Format(@"{0}\{1}", sourceFile, newd.Name);
                    log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, sFile);
                    this.Log(log);
                    DirectorySearchXML(filename, sFile);
                }
            }
            catch (IOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// XMLファイルのみを圧縮
        /// </summary>
        /// <param name="filename"></param>
        /// <param name="sourceFile"></param>
        private void XmlRetrieval(string filename, string sourceFile)
        {
            Logging.DebugBegan();
            DateTime dt;
            string log;
            String fileSearch = String.Format(@"{0}\{1}", DataDirectory, sourceFile);
            try
            {
                // Only the top level of the folder is scanned, and the extension test is
                // case-sensitive, so a file ending in .XML is not added; flg is not checked here.
                foreach (string f in Directory.GetFiles(fileSearch))
                {
                    FileInfo newf = new FileInfo(f);
                    string file = String.Format(@"{0}\{1}", sourceFile, newf.Name);
                    if (newf.Extension == ".xml")
                    {
                        dt = File.GetLastWriteTime(f);
                        log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory,file);
                        this.Log(log);
                        exec.Compress(filename, file);
                    }
                }
            }
            catch (IOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// OS 名（kernel32 の GetVersionEx が無い環境（Mono）では Environment.OSVersion）
        /// </summary>
        private static string getPlatform()
        {
            // Only a missing native library or entry point falls back to the runtime's version
            // string; other exceptions propagate to the caller.
            try
            {
                return Neo.LicenseUtility.Utility.GetPlatform();
            }
            catch (Exception ex) when (ex is DllNotFoundException || ex is EntryPointNotFoundException)
            {
                return Environment.OSVersion.VersionString;
            }
        }
        /// <summary>
        /// マシン情報を取得
        /// </summary>
        /// <param name="filename"></param>
        private void MachineInformation(string filename)
        {
            Logging.DebugBegan();
            // machine_info.txt is written in the data root as a temporary file, added to the
            // archive under its bare name, then deleted.
            string path = String.Format(@"{0}\machine_info.txt", DataDirectory);
            string fileSearch = "machine_info.txt";
            try
            {
                // A stale copy from an earlier run is removed first; if that fails, flg is
                // cleared, so no file is written or added.
                if (File.Exists(path))
                {
                    File.Delete(path);
                }
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { path, ex.Message });
                flg = false;
                DelFlg = false;
            }
            try
            {
                if (flg)
                {
                    StreamWriter log = new StreamWriter(path);
                    string text = String.Format("OS：          {0} {1}\r\n", getPlatform(), Environment.OSVersion.ServicePack);
                    log.Write(text);
                    log.Flush();
                    string hardware = null;
                    try
                    {
                        ManagementObjectSearcher searcher = new ManagementObjectSearcher("select * from Win32_Processor");
                        // hardware is overwritten for each processor instance, so when several are
                        // reported, the last Name is the one written.
                        foreach (ManagementObject process in searcher.Get())
                        {
                            hardware = (string)process["Name"];
                        }
                    }
                    catch (NotImplementedException)
                    {
                        // WMI の無い環境（Mono）では .NET が与えるプロセッサ数
                        hardware = String.Format("{0} CPU", Environment.ProcessorCount);
                    }
                    hardware = String.Format("プロセッサ：  {0}\r\n", hardware);
                    log.Write(hardware);
                    log.Flush();
                    try
                    {
                        ManagementClass os = new ManagementClass("Win32_OperatingSystem");
                        // One memory line is written per Win32_OperatingSystem instance;
                        // TotalVisibleMemorySize is already in KB.
                        foreach (ManagementObject o in os.GetInstances())
                        {
                            text = String.Format("メモリ[KB]：  {0}\r\n", o["TotalVisibleMemorySize"]);
                            log.Write(text);
                            log.Flush();
                        }
                    }
                    catch (NotImplementedException)
                    {
                        // WMI の無い環境（Mono）では .NET が与える物理メモリ（バイト）を KB で
                        text = String.Format("メモリ[KB]：  {0}\r\n", new Microsoft.VisualBasic.Devices.ComputerInfo().TotalPhysicalMemory / 1024);
                        // With 8589934592 bytes of physical memory, the fallback reports 8388608
                        // KB, the same unit as the WMI path.
                        log.Write(text);
                        log.Flush();
                    }
                    log.Close();
                    log.Dispose();
                }
            }
            catch (IOException ex)
            {
                // Any write failure clears flg, which skips adding this file and stops output from
                // the later collectors.
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
            try
            {
                // The file is added only if writing succeeded, and the temporary file is deleted
                // after it is compressed; failures here propagate to CompressFile.
                if (flg)
                {
                    if (File.Exists(path))
                    {
                        DateTime dt = File.GetLastWriteTime(path);
                        String log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, fileSearch);
                        this.Log(log);
                        exec.Compress(filename, fileSearch);
                        if (File.Exists(path))
                        {
                            File.Delete(path);
                        }
                    }
                }

            }
            catch (IOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// ユーザ情報を取得
        /// </summary>
        /// <param name="filename"></param>
        private void UserInformation(string filename)
        {
            Logging.DebugBegan();
            string path = String.Format(@"{0}\user_info.txt", DataDirectory);
            string fileSearch = "user_info.txt";
            try
            {
                if (File.Exists(path))
                {
                    File.Delete(path);
                }
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { path, ex.Message });
                flg = false;
                DelFlg = false;
            }
            try
            {
                if (flg)
                {
                    StreamWriter log = new StreamWriter(path);
                    // Setting the principal policy makes Thread.CurrentPrincipal a
                    // WindowsPrincipal for this domain, which the cast and the Administrator check
                    // below need.
                    AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
                    WindowsPrincipal pricipal = (WindowsPrincipal)Thread.CurrentPrincipal;
                    string text = String.Format("ログインユーザ：    {0}\r\n", Environment.UserName);
                    log.Write(text);
                    log.Flush();
                    text = String.Format("コンピュータ名：    {0}\r\n", Environment.MachineName);
                    log.Write(text);
                    log.Flush();
                    // Written as True or False from the Administrator role check.
                    text = String.Format("Administrator権限： {0}\r\n", pricipal.IsInRole(WindowsBuiltInRole.Administrator));
                    log.Write(text);
                    log.Flush();
                    log.Close();
                    log.Dispose();
                }
            }
            catch (IOException ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
            try
            {
                if (flg)
                {
                    if (File.Exists(path))
                    {
                        DateTime dt = File.GetLastWriteTime(path);
                        String log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, fileSearch);
                        this.Log(log);
                        exec.Compress(filename, fileSearch);
                        if (File.Exists(path))
                        {
                            File.Delete(path);
                        }
                    }
                }

            }
            catch (IOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// 管理者権限でサポートブレスを実行すればセキュリティログが取って来れます。
        /// </summary>
        /// <param name="filename"></param>
        private void WindowsLog(string filename)
        {
            Logging.DebugBegan();
            string path = string.Empty;
            string fileSearch = string.Empty;
            string log;
            string neoName = String.Empty;
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
            DateTime dt;
            WindowsPrincipal pricipal = (WindowsPrincipal)Thread.CurrentPrincipal;
            //システム設定からイベントログ名を取得する
            neoName = Common.GetSystemSettings(NeoName);

            // Four logs are dumped: Application, Security, System and the one named in the system
            // settings under NeoName.
            EventLog[] evLogs =
                   {
                        new EventLog("Application"),
                        new EventLog("Security"),
                        new EventLog("System"),
                        new EventLog(neoName)
                    };
            foreach (EventLog el in evLogs)
            {
                if (!flg)
                {
                    break;
                }
                path = String.Format(@"{0}\WindowsLog_{1}.txt", DataDirectory, el.Log);
                // Without Administrator rights the Security log is skipped, so no
                // WindowsLog_Security.txt is written; the other logs are handled the same either
                // way.
                if (!pricipal.IsInRole(WindowsBuiltInRole.Administrator))
                {
                    if (el.Log != "Security")
                    {
                        this.WindowsLogOutput(el, path);
                    }
                }
                else
                {
                    this.WindowsLogOutput(el, path);
                }
                fileSearch = String.Format("WindowsLog_{0}.txt", el.Log);
                // Checked again because WindowsLogOutput clears flg on a write failure; the loop
                // then stops before adding that log.
                if (!flg)
                {
                    break;
                }
                // When a dump file exists it gets a manifest line, is added under its bare name
                // and is then deleted.
                if (File.Exists(path))
                {
                    try
                    {
                        dt = File.GetLastWriteTime(path);
                        log = String.Format("{0}\t{1}\\{2}\r\n", dt.ToString("yyyy/MM/dd HH:mm:ss"), DataDirectory, fileSearch);
                        this.Log(log);
                        exec.Compress(filename, fileSearch);
                        if (File.Exists(path))
                        {
                            File.Delete(path);
                        }
                    }
                    catch (IOException ex)
                    {
                        throw ex;
                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }
                }
            }
        }
        /// <summary>
        /// WindowsLogを取得する
        /// </summary>
        /// <param name="evLog"></param>
        private void WindowsLogOutput(EventLog evLog, string path)
        {
            Logging.DebugBegan();
            string eLog;
            int count = 0;
            // If the entry count cannot be read, the method returns without touching flg or
            // writing a file, so only that log is skipped.
            try
            {
                count = evLog.Entries.Count;
            }
            catch
            {
                return;
            }
            try
            {
                if (File.Exists(path))
                {
                    File.Delete(path);
                }
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105004", new string[] { path, ex.Message });
                flg = false;
                DelFlg = false;
            }
            try
            {
                if (flg)
                {
                    StreamWriter log = new StreamWriter(path);
                    // Writes at most the newest 50 entries, newest first. With 120 entries it
                    // writes indexes 119 down to 70. With 30 it starts at 29 and stops when c
                    // reaches -1, so all 30 are written. With 0 it stops at once and leaves an
                    // empty file.
                    for (int c = count - 1; c >= count - 50; c--)
                    {
                        if (c == -1)
                        {
                            break;
                        }
                        // Each entry is written as time, source, message, instance ID and entry
                        // type on separate lines, followed by a blank line.
                        eLog = String.Format("{0}\r\n{1}\r\n{2}\r\n{3}\r\n{4}\r\n\r\n",
                                                evLog.Entries[c].TimeWritten,
                                                evLog.Entries[c].Source,
                                                evLog.Entries[c].Message,
                                                evLog.Entries[c].InstanceId,
                                                evLog.Entries[c].EntryType
                                                );
                        log.Write(eLog);
                        log.Flush();
                    }
                    log.Close();
                    log.Dispose();
                }
            }
            catch (IOException ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { path, ex.Message });
                flg = false;
            }
        }
        /// <summary>
        /// ログ出力
        /// </summary>
        /// <param name="log"></param>
        private void Log(string log)
        {
            Logging.DebugBegan();
            try
            {
                // Appends to the manifest in code page 932 (Shift_JIS), opening and closing the
                // file for every line.
                StreamWriter logFile = new StreamWriter(String.Format(@"{0}\{1}", DataDirectory,LogFile), true, System.Text.Encoding.GetEncoding(932));
                logFile.Write(log);
                logFile.Close();
                logFile.Dispose();
            }
            catch (IOException ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { LogFile, ex.Message });
                // A failed manifest write clears flg, which stops the rest of the collection.
                flg = false;
                return;
            }
            catch (Exception ex)
            {
                OperationLog(Logging.OperationStatusType.NG, "10105003", new string[] { LogFile, ex.Message });
                flg = false;
                return;
            }

        }
        /// <summary>
        /// 操作ログ出力
        /// </summary>
        /// <param name="state">操作ステータス</param>
        /// <param name="logId">操作ログID</param>
        /// <param name="messages">デフォルトログメッセージ</param>
        private void OperationLog(Logging.OperationStatusType state, string logId, params string[] messages)
        {
            Logging.DebugBegan();
            // The shared _neoLog record is overwritten before each append, so calls must not
            // overlap; errors from the append are swallowed so logging never stops the caller.
            _neoLog.OperationDatetime = System.DateTime.Now;
            _neoLog.OperationID = logId;
            _neoLog.OperationStatus = state;
            try
            {
                _neoLog.OperationAppend(messages);
            }
            catch
            { }
        }
    }
}
