/*
 * Runs an external converter executable that sits beside this assembly and waits for it to finish.
 * It then wraps the converter's log in a Shift_JIS HTML page and reports that page's location
 * through the NeoLog operation log. ExeStart prepares per-run data and log folders, starts the
 * process hidden with quoted file arguments, and polls it every 500 ms until it exits or until
 * Abort or process_Exited raises ReturnCode above -1. ReturnCode is shared by all three: -1 while
 * running, the process exit code afterwards, and 1 after a setup failure, an exception or an
 * abort.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Windows.Forms;

namespace Privano.Neo.AnyConnector
{
    public class Launcher
    {
        public const string AnyExeName = "Any_Tran.exe";
        private const string logfolderAnyTran = @"Log\any_log\";
        private const string datafolderAnyTran = @"Data\any\";
        private const string ExecErrFile = "exec_err.log";

        /// <summary>
        /// Read by callers after ExeStart returns; the values 1 and 3 also produce operation-log
        /// entries at the end of ExeStart.
        /// </summary>
        public int ReturnCode;

        private Process AnyProc;
        /// <summary>
        /// Cleared only by Abort, so the exit code of a killed process does not overwrite the 1
        /// that Abort stored.
        /// </summary>
        private bool stateIsRunning;

        private Logging _neoLog;

        public Logging NeoLog
        {
            get { return _neoLog; }
            set { _neoLog = value; }
        }

        public bool StartOnGui { get; set; }

        public void ExeStart(string InFile, string OutFile,
            string MapFile, string Parameter, string FolderName)
        {
            try
            {
                Logging.DebugBegan();

                string AppPath =
                    Path.GetDirectoryName(
                        System.Reflection.Assembly.GetExecutingAssembly().Location);

                // Only the first 14 characters of FolderName name the subfolder, so a shorter
                // FolderName throws from Substring and ends in the outer catch with ReturnCode 1.
                // Example: "ABCDEFGHIJKLMNxyz" gives ...\Data\any\ABCDEFGHIJKLMN.
                string infolder =
                    string.Format(@"{0}\{1}{2}",
                        AppPath, datafolderAnyTran, FolderName.Substring(0, 14));
                if (!CreateFolder(infolder))
                {
                    ReturnCode = 1;
                    return;
                }

                string logfolder =
                    string.Format(@"{0}\{1}{2}",
                        AppPath, logfolderAnyTran, FolderName.Substring(0, 14));

                // The log file keeps the full FolderName inside the shortened folder, e.g.
                // ...\Log\any_log\ABCDEFGHIJKLMN\ABCDEFGHIJKLMNxyz.
                string logfile = logfolder + @"\" + FolderName;

                if (!CreateFolder(logfolder))
                {
                    ReturnCode = 1;
                    return;
                }

                stateIsRunning = true;

                // -1 marks the process as running; the wait loop below ends as soon as anything
                // sets ReturnCode above -1.
                ReturnCode = -1;

                string ExeName =
                    string.Format(@"{0}\{1}", AppPath, AnyExeName);

                if (!File.Exists(ExeName))
                {
                    PutOperation(Logging.OperationStatusType.ERROR,
                            "10203002", ExeName);

                    ReturnCode = 1;
                    return;
                }

                // プロセス（起動ファイルを実行する）情報
                ProcessStartInfo ps = new ProcessStartInfo(ExeName);
                ps.CreateNoWindow = true;
                ps.WindowStyle = ProcessWindowStyle.Hidden;
                // UseShellExecute must be false for CreateNoWindow to take effect.
                ps.UseShellExecute = false;

                // Example: Parameter "-x" with map m, input a and output b gives -x "m" "a" "b"
                // "<logfile>". Parameter is not quoted, so spaces inside it split it into separate
                // arguments.
                string arg =
                    Parameter + " " +
                    "\"" + MapFile + "\" " +
                    "\"" + InFile + "\" " +
                    "\"" + OutFile + "\" " +
                    "\"" + logfile + "\"";

                string opt = string.Format("{0}", arg);

                ps.Arguments = opt;

                string backDir = Directory.GetCurrentDirectory();
                string startDir = AppPath;

                // ps.WorkingDirectory is not set, so the child inherits this directory as its
                // working directory; the previous directory is restored after the wait loop.
                Directory.SetCurrentDirectory(startDir);

                Logging.Debug("== AnyConnector has executed 'AnyTran.exe'. ==");

                AnyProc = Process.Start(ps);
                // Exited is raised only when EnableRaisingEvents is true.
                AnyProc.EnableRaisingEvents = true;

                Logging.Debug(string.Format("[{0:000000}] {1} {2}",
                        AnyProc.Id, ps.FileName, ps.Arguments));
                Logging.Debug(string.Empty);

                AnyProc.Exited += new EventHandler(process_Exited);

                // With StartOnGui the message queue is pumped between sleeps, so UI events,
                // including a call to Abort, can run while this method waits.
                while (true)
                {
                    if (AnyProc.HasExited || ReturnCode > -1)
                        break;

                    if (StartOnGui)
                        Application.DoEvents();

                    Logging.Debug("AnyTran process is not excited.");

                    System.Threading.Thread.Sleep(500);
                }

                Directory.SetCurrentDirectory(backDir);

                // The loop can end on HasExited before process_Exited has run, so the exit code is
                // read here as well. After Abort this is skipped and ReturnCode stays 1.
                if (stateIsRunning)
                    ReturnCode = AnyProc.ExitCode;

                // exec_err.log lies in the shared log root, not the per-run folder. When it exists
                // it replaces the per-run log, which is deleted first because File.Move throws if
                // the destination exists.
                string ExecErr = string.Format(@"{0}\{1}{2}", AppPath, logfolderAnyTran, ExecErrFile);
                if (File.Exists(ExecErr))
                {
                    // エラーログを作成したAnyログへ追加
                    File.Delete(logfile);
                    File.Move(ExecErr, logfile);
                }

                long siz = 0;
                bool logExist = false;
                // FileInfo.Length throws for a missing file; the catch then leaves logExist false
                // and siz 0, so no HTML is written.
                try
                {
                    FileInfo fi = new FileInfo(logfile);
                    siz = fi.Length;
                    logExist = fi.Exists;
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }

                // The raw log bytes are copied without conversion between tags that declare
                // shift_jis.
                if(logExist && 0 < siz)
                {
                    // HTML オープニングタグ
                    string OpeningTag =
                        "<html>\r\n<head>\r\n<meta http-equiv=\"Content-Type\" " +
                        "content=\"text/html; charset=shift_jis\">\r\n</head>\r\n" +
                        "<body>\r\n<pre>\r\n";

                    byte[] buf = ConvToSJIS(OpeningTag);

                    // HTML クロージングタグ
                    string ClosingTag = "</pre>\r\n</body>\r\n</html>\r\n";
                    byte[] bufClo = ConvToSJIS(ClosingTag);

                    FileStream fs = new FileStream(logfile, FileMode.Open, FileAccess.Read);
                    byte[] body = new byte[fs.Length];
                    fs.Read(body, 0, body.Length);
                    fs.Close();
                    fs.Dispose();
                    
                    // Anyログファイルを、テキストへ変換して書き出し
                    string htmFile = logfile + ".html";
                    // FileMode.Append means that if the .html file already exists, another
                    // complete html document is added after its contents.
                    FileStream trn = new FileStream(htmFile, FileMode.Append, FileAccess.Write);
                    trn.Write(buf, 0, buf.Length);
                    trn.Write(body, 0, body.Length);
                    trn.Write(bufClo, 0, bufClo.Length);
                    trn.Close();
                    trn.Dispose();

                    string path = htmFile;
                    // The escaped form, prefixed with a space, is what goes into the INFO entry.
                    string escPath = Utility.EscapeFileUri(path);

                    Logging.Debug(
                        string.Format("\"{0}\" is escaped \"{1}\"",
                        path, escPath));

                    PutOperation(Logging.OperationStatusType.INFO,
                        "10203003", string.Format(" {0}", escPath));
                }
                else
                {
                    // Reached only when the log is missing or empty.
                    if (ReturnCode == 1)
                    {
                        // Anyポートでエラー
                        PutOperation(Logging.OperationStatusType.INFO,
                        "10203004", MapFile, InFile, OutFile, Parameter);
                    }
                }

                // Checked separately from the log branch, so code 3 with a non-empty log produces
                // both entries.
                if (ReturnCode == 3)
                {
                    // Anyでのエラー
                    PutOperation(Logging.OperationStatusType.INFO,
                    "10203005", MapFile, InFile, OutFile, Parameter);
                }
            }
            catch (Exception ex)
            {
                // Any exception from folder setup, process start or log conversion ends the run
                // here with ReturnCode 1, replacing any exit code already stored.
                PutOperation(Logging.OperationStatusType.ERROR, "10203000", ex.Message);
                ReturnCode = 1;
            }
        }

        /// <summary>
        /// Kills every running process whose name matches the executable, not only the one ExeStart
        /// started, then marks the run aborted so the wait loop stops on its next pass.
        /// </summary>
        public void Abort()
        {
            Logging.DebugBegan();

            Process[] procs = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(AnyExeName));

            foreach (Process p in procs)
            {
                p.Kill();
            }

            stateIsRunning = false;
            ReturnCode = 1;
        }

        /// <summary>
        /// Runs on a thread-pool thread when the child ends and stores its exit code unless Abort
        /// has already cleared stateIsRunning.
        /// </summary>
        protected void process_Exited(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            if (stateIsRunning)
                ReturnCode = AnyProc.ExitCode;
        }

        /// <summary>
        /// Directory.CreateDirectory also succeeds when the folder already exists, so this returns
        /// false only when creation throws, after an ERROR entry has been logged.
        /// </summary>
        public bool CreateFolder(string folder)
        {
            Logging.DebugBegan();

            bool ret = false;
            try
            {
                Directory.CreateDirectory(folder);
                ret = true;
            }
            catch (Exception e)
            {
                PutOperation(Logging.OperationStatusType.ERROR,
                        "10203001", e.Message);
            }

            return ret;
        }

        /// <summary>
        /// Stamps the time, id and status on the shared NeoLog, then appends the messages. Failures
        /// from OperationAppend are discarded, so a logging error does not reach the caller.
        /// </summary>
        protected void PutOperation(Logging.OperationStatusType state, string logId, params string[] messages)
        {
            Logging.DebugBegan();

            _neoLog.OperationDatetime = DateTime.Now;
            _neoLog.OperationID = logId;
            _neoLog.OperationStatus = state;
            try
            {
                _neoLog.OperationAppend(messages);
            }
            catch
            {
                // 捨てる
            }
        }

        /// <summary>
        /// Encodes the string as UTF-16, then converts those bytes to Shift_JIS. For the ASCII-only
        /// tags passed here, the result equals their ASCII bytes.
        /// </summary>
        protected byte[] ConvToSJIS(string strUni)
        {
            Logging.DebugBegan();

            // Unicode を SJIS に変換し、そのバイト配列を取得
            System.Text.Encoding srcEnc = System.Text.Encoding.Unicode;
            System.Text.Encoding destEnc = System.Text.Encoding.GetEncoding("Shift_JIS");

            byte[] srcByte = srcEnc.GetBytes(strUni);
            return System.Text.Encoding.Convert(srcEnc, destEnc, srcByte);
        }
    }
}
