/*
 * Wraps three functions exported by ACMSCTL1.DLL for sending, receiving and disconnecting, and
 * keeps an XML queue file that decides which process with the same name may run. ApiLink stores
 * the call arguments in its constructor and makes sure a few data folders exist. After each native
 * call it records the return code, the message the DLL wrote into a buffer, the message type taken
 * from its three-letter prefix, and whether the call was canceled. Exclusive keeps one entry per
 * registered process in the queue file. Each change to that file is a load, edit and save done
 * between Residence.Lock and Residence.Release. Deferred removes stale entries and tells the
 * caller it may run only when its own entry is the oldest live one.
 */
using Privano.Neo.Zgn.Resx;
using System;

using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using System.Windows.Forms;

namespace Privano.Neo.Zgn.Client
{
    /// <summary>
    /// Holds the P/Invoke declarations and the constant argument and return values used with them;
    /// the msg StringBuilder is the buffer the native side fills as an ANSI string.
    /// </summary>
    public class PrivanoWs
    {
        /// <summary>
        /// Values for the denbun argument of PRIVANOCallRecvNoDiscEx: Receive passes 0 through
        /// NO_CHECK, which has the same value as START_REQUEST, and Rereceive passes
        /// RESEND_REQUEST.
        /// </summary>
        public const uint START_REQUEST = 0U;
        public const uint RESEND_REQUEST = 1U;
        //
        public const uint NO_CHECK = 0U;
        /// <summary>
        /// Values for the check argument; ApiLink passes CHECK on every send and receive call.
        /// </summary>
        public const uint CHECK = 1U;
        //
        public const uint DEFAULT_DISPLAY = 0U;
        /// <summary>
        /// Values for the display argument; ApiLink sets DISPLAY for the Gui starter and NO_DISPLAY
        /// for every other starter.
        /// </summary>
        public const uint DISPLAY = 1U;
        public const uint NO_DISPLAY = 2U;
        //
        public const int RC_NORMAL = 0; // success
        public const int RC_DIAL = 1; // connection error
        public const int RC_EXCHANGE = 2; // exchange error
        public const int RC_NOFILE = 3; // file is not exist
        public const int RC_CANCEL = 4; // cancel
        public const int RC_ENV = -1; // environment error
        //
        public const string PROCESSNAME_COMGUI = "ACMSTZEN";
        public const string PROCESSNAME_COMCMD = "ACMSHZEN";
        public const string PROCESSNAME_RASGUI = "ACMSTRAS";
        public const string PROCESSNAME_RASCMD = "ACMSHRAS";
        /// <summary>
        /// analyzeErrorMessage upper-cases the first three characters of a returned message and
        /// compares them with these three prefixes to set ErrorType.
        /// </summary>
        public const string MSGPREFIX_AIF = "APC";
        public const string MSGPREFIX_COM = "COM";
        public const string MSGPREFIX_RAS = "RAS";
        public const string ID_CANCEL = "COM097";
        //
        [DllImport("ACMSCTL1.DLL")]
        public static extern int PRIVANOCallSendNoDiscEx(string uid, string fid, string fname, uint cycle,
            [MarshalAs(UnmanagedType.LPStr)]StringBuilder msg, uint check, uint display);
        //
        [DllImport("ACMSCTL1.DLL")]
        public static extern int PRIVANOCallRecvNoDiscEx(string uid, string fid, string fname, uint cycle, uint denbun,
            [MarshalAs(UnmanagedType.LPStr)]StringBuilder msg, uint check, uint display);
        //
        [DllImport("ACMSCTL1.DLL")]
        public static extern Boolean PRIVANORasDisc(string uid);
    }

    /// <summary>
    /// Each exchange method overwrites ReturnCode and ErrorMessage with the result of that call
    /// only. Canceled is only ever set to true, and ErrorType only changes on a recognised prefix,
    /// so both carry over to later calls on the same object.
    /// </summary>
    public class ApiLink
    {
        // 
        // 「送信開始」には、PRIVANOCallSendNoDiscExを使う。
        // (キャンセル)            : 4
        //
        // 「受信開始」と「再受信」には、PRIVANOCallRecvNoDiscExを使う。
        // (キャンセル)            : 4
        // 
        // 「切断」には、PRIVANORasDisc。
        //
        public int ReturnCode { get; private set; }
        /// <summary>
        /// The text the native function left in the message buffer on the last call.
        /// </summary>
        public string ErrorMessage { get; private set; }
        /// <summary>
        /// Keeps its earlier value when the message is empty or its prefix is not APC, COM or RAS.
        /// </summary>
        public PrivanoWsErrorType ErrorType { get; private set; }
        /// <summary>
        /// Becomes true once any call returns RC_CANCEL and stays true afterwards.
        /// </summary>
        public Boolean Canceled { get; private set; }
        //
        protected string user;
        protected string file;
        protected string datafile;
        protected uint cycle;
        protected uint display;
        //
        public ApiLink(string user, string file, string datafile, int cycle, StarterValues starter)
        {
            this.user = user;
            this.file = file;
            this.datafile = datafile;
            this.cycle = (uint)cycle;
            this.display = (starter == StarterValues.Gui ? PrivanoWs.DISPLAY : PrivanoWs.NO_DISPLAY);
            //
            Canceled = false;
            //
            initialize();
        }
        /// <summary>
        /// Passes the Cycle and Status folders under ApplicationPath\Data\ZGN\Client to
        /// Common.CheckFolder. When WSSystem.settings exists, it also passes the folder of the
        /// client log file. Any exception, for example a NullReferenceException from a missing
        /// element in the settings XML, is logged and swallowed, so construction goes on.
        /// </summary>
        protected void initialize()
        {
            Logging.DebugBegan();
            //
            Common c = Common.GetInstance();
            //
            string m = string.Empty;
            try
            {
                // Example: with ApplicationPath X:\App this gives X:\App\Data\ZGN\Client\Cycle.
                string p = String.Format(@"{0}\{1}\{2}\{3}\{4}", c.ApplicationPath, "Data", "ZGN", "Client", "Cycle");
                c.CheckFolder(p, string.Empty, ref m);
                p = String.Format(@"{0}\{1}\{2}\{3}\{4}", c.ApplicationPath, "Data", "ZGN", "Client", "Status");
                c.CheckFolder(p, string.Empty, ref m);
                //
                // Create folder for log file
                FileInfo w = new FileInfo(String.Format(@"{0}\WSSystem.settings", c.ApplicationPath));
                if (w.Exists) // WSsystemがインストールされている場合
                {
                    XDocument f = XDocument.Load(w.FullName);
                    // Reads the value element of the setting whose name attribute is ClientLogFile
                    // under userSettings/WS.Settings and checks only its directory part; the break
                    // stops after the first match.
                    foreach (XElement n in f.Root.Element("userSettings").Element("WS.Settings").Elements("setting").Where(r => r.Attribute("name").Value.Equals("ClientLogFile")))
                    {
                        c.CheckFolder(Path.GetDirectoryName(n.Element("value").Value), string.Empty, ref m);
                        //
                        break;
                    }
                }
            }
            catch (Exception iGnOrE)
            {
                Logging.DebugException(iGnOrE);
            }
            //
            Logging.DebugFinishing();
        }
        /// <summary>
        /// Must run after ReturnCode is assigned, because the cancel check reads it. The first
        /// three characters, upper-cased, pick the type: a message starting "com097" gives COM. An
        /// empty message returns right after the cancel check and leaves ErrorType as it was.
        /// </summary>
        protected void analyzeErrorMessage(string message)
        {
            Logging.DebugBegan();
            //
            if (ReturnCode == PrivanoWs.RC_CANCEL)
            {
                Canceled = true;
            }
            //
            if (message.Length <= 0) return;
            //
            string p = message.Substring(0, 3);
            if (p.ToUpper().Equals(PrivanoWs.MSGPREFIX_AIF))
            {
                this.ErrorType = PrivanoWsErrorType.APC;
                return;
            }
            else if (p.ToUpper().Equals(PrivanoWs.MSGPREFIX_COM))
            {
                this.ErrorType = PrivanoWsErrorType.COM;
                return;
            }
            else if (p.ToUpper().Equals(PrivanoWs.MSGPREFIX_RAS))
            {
                this.ErrorType = PrivanoWsErrorType.RAS;
                return;
            }
        }
        //
        public void Send()
        {
            // The StringBuilder's capacity of 256 is the size of the buffer the native side writes
            // into. ReturnCode is set before analyzeErrorMessage so that a cancel gets recorded.
            Logging.DebugBegan();
            //
            StringBuilder message = new StringBuilder(256);
            int r = PrivanoWs.PRIVANOCallSendNoDiscEx(
                this.user,
                this.file,
                this.datafile,
                this.cycle,
                message,
                PrivanoWs.CHECK,
                this.display);
            ReturnCode = r;
            analyzeErrorMessage(message.ToString());
            ErrorMessage = message.ToString();
            Logging.Debug("PRIVANOCallSendNoDisc", r.ToString(), message.ToString());
        }
        public void Receive()
        {
            // Follows the same flow as Send but calls PRIVANOCallRecvNoDiscEx with 0 as the denbun
            // argument.
            Logging.DebugBegan();
            //
            StringBuilder message = new StringBuilder(256);
            int r = PrivanoWs.PRIVANOCallRecvNoDiscEx(
                this.user,
                this.file,
                this.datafile,
                this.cycle,
                PrivanoWs.NO_CHECK, // Don't care.
                message,
                PrivanoWs.CHECK, // The Exchange infomation file is renewaled. 
                this.display);
            ReturnCode = r;
            analyzeErrorMessage(message.ToString());
            ErrorMessage = message.ToString();
            Logging.Debug("PRIVANOCallSendNoDisc", r.ToString(), message.ToString());
        }
        public void Rereceive()
        {
            // Differs from Receive only by passing RESEND_REQUEST as the denbun argument.
            Logging.DebugBegan();
            //
            StringBuilder message = new StringBuilder(256);
            int r = PrivanoWs.PRIVANOCallRecvNoDiscEx(
                this.user,
                this.file,
                this.datafile,
                this.cycle,
                PrivanoWs.RESEND_REQUEST,
                message,
                PrivanoWs.CHECK, // The Exchange infomation file is renewaled. 
                this.display);
            ReturnCode = r;
            analyzeErrorMessage(message.ToString());
            ErrorMessage = message.ToString();
            Logging.Debug("PRIVANOCallSendNoDisc", r.ToString(), message.ToString());
        }
        public void Disconnect()
        {
            // Calls PRIVANORasDisc for the stored user and discards its Boolean result; the result
            // properties keep the values from the last exchange.
            Logging.DebugBegan();
            //
            PrivanoWs.PRIVANORasDisc(this.user);
        }
    }

    /// <summary>
    /// All members are static. The initializer of the private _this field runs the private
    /// constructor, which sets _process to the current process and _path to the queue file before
    /// the static methods read them. The queue root holds one member element per registration, with
    /// a start timestamp, a PID and a process name.
    /// </summary>
    public class Exclusive
    {
        private static Process _process = null;
        private static string _path = string.Empty;
        //
        private const string DATETIME_FORMAT = "yyyyMMddHHmmssfffff";
        //
        public static int RunningId { get; private set; }
        /// <summary>
        /// Returns the file's content, or a new document with only a declaration and an empty root
        /// when the file is missing or fails to load. A file that fails to load is therefore
        /// replaced on the next save.
        /// </summary>
        private static XDocument getQueue()
        {
            Logging.DebugBegan();
            if (File.Exists(_path))
            {
                try
                {
                    return XDocument.Load(_path);
                }
                catch (Exception exeC)
                {
                    Logging.DebugException(exeC);
                }
            }
            //
            XDocument d = new XDocument(new XDeclaration(Index.XVersion, Index.XEncode, null));
            d.Add(new XElement(Index.XXRoot));
            //
            return d;
        }
        /// <summary>
        /// Builds the queue entry for the current process from Residence.StartedDateTime, its PID
        /// and its process name.
        /// </summary>
        private static XElement createProcess()
        {
            Logging.DebugBegan();
            XElement m = new XElement(Index.XXMember);
            // The format gives a fixed-width 19-digit string, so plain string order matches time
            // order, and Deferred relies on this when it sorts the raw text.
            m.Add(new XElement(Index.XXDateTime, Residence.StartedDateTime.ToString(DATETIME_FORMAT)));
            m.Add(new XElement(Index.XXId, _process.Id));
            m.Add(new XElement(Index.XXName, _process.ProcessName));
            return m;
        }
        private static void putQueue(XDocument queue)
        {
            Logging.DebugBegan();
            // Overwrites the whole file with the edited document.
            queue.Save(_path);
        }
        //
        public static void Register()
        {
            // Appends this process's entry without looking for an existing one. Calling it twice
            // leaves two entries with the same PID, and Erase removes both.
            Logging.DebugBegan();
            //
            Mutex l = Residence.Lock();
            // An exception from the load, edit or save is rethrown after the finally block has
            // released the lock.
            try
            {
                XDocument q = getQueue();
                //
                // entry my data.
                q.Root.Add(createProcess());
                //
                putQueue(q);
            }
            catch (Exception eX)
            {
                throw eX;
            }
            finally
            {
                Residence.Release(l);
            }
        }
        public static void Erase()
        {
            // Removes every entry that carries this process's PID, deletes the file when no entry
            // remains and saves the rest otherwise. ToList copies the matches before the loop so
            // that removing them does not disturb the query.
            Logging.DebugBegan();
            //
            Mutex l = Residence.Lock();
            try
            {
                XDocument q = getQueue();
                //
                foreach (XElement m in q.Root.Elements(Index.XXMember).Where(c => c.Element(Index.XXId).Value.Equals(_process.Id.ToString())).ToList())
                {
                    Logging.Debug("Remove", "by PID", m.Element(Index.XXDateTime).Value, m.Element(Index.XXId).Value);
                    //
                    m.Remove();
                }
                //
                if (q.Root.Elements(Index.XXMember).Count() <= 0)
                {
                    File.Delete(_path);
                }
                else
                {
                    putQueue(q);
                }
            }
            catch (Exception eX)
            {
                throw eX;
            }
            finally
            {
                Residence.Release(l);
            }
        }
        /// <summary>
        /// Returns false when this process may run now and true when it must wait, and sets
        /// RunningId to the PID of the entry holding the turn. It first drops entries with another
        /// process name, then walks the rest oldest first. It drops each entry whose PID is not an
        /// integer, matches no running process, belongs to a process with another name or fails
        /// Common.IsResponding. The first entry that survives sets RunningId, and the pruned queue
        /// is saved.
        /// </summary>
        public static Boolean Deferred()
        {
            Logging.DebugBegan();
            //
            Boolean l_rv_ = true;
            string pname = _process.ProcessName;
            int pid = _process.Id;
            //
            RunningId = 0;
            //
            Mutex l = Residence.Lock();
            try
            {
                XDocument q = getQueue();
                //
                foreach (XElement m in q.Root.Elements(Index.XXMember).Where(c => !c.Element(Index.XXName).Value.Equals(pname)).ToList())
                {
                    Logging.Debug("Remove", "by PNAME", m.Element(Index.XXDateTime).Value, m.Element(Index.XXId).Value, m.Element(Index.XXName).Value);
                    //
                    m.Remove();
                }
                //
                foreach (XElement n in q.Root.Elements(Index.XXMember).OrderBy(c => c.Element(Index.XXDateTime).Value))
                {
                    // OrderBy buffers the entries when the loop starts, so removing the current
                    // one inside the loop is allowed. Example: if the older of two entries has no
                    // live process, it is removed and the newer one becomes RunningId.
                    int p = 0;
                    if (!Int32.TryParse(n.Element(Index.XXId).Value, out p))
                    {
                        Logging.Debug("Remove", "by not integer", n.Element(Index.XXDateTime).Value, n.Element(Index.XXId).Value);
                        //
                        n.Remove();
                        //
                        p = 0;
                        //
                        continue;
                    }
                    //
                    Process s = null;
                    try
                    {
                        // Throws ArgumentException when no process has this PID; the catch below
                        // removes that entry. The name check that follows catches a PID that now
                        // belongs to a different program.
                        s = Process.GetProcessById(p);
                        //
                        if (!s.ProcessName.Equals(pname))
                        {
                            Logging.Debug("Remove", "by different name", n.Element(Index.XXDateTime).Value, n.Element(Index.XXId).Value, n.Element(Index.XXName).Value);
                            //
                            n.Remove();
                            //
                            p = 0;
                            //
                            continue;
                        }
                        //
                        // Target must be a window process.
                        if (!Common.IsResponding(s))
                        {
                            Logging.Debug("Remove", "by no response", n.Element(Index.XXDateTime).Value, n.Element(Index.XXId).Value);
                            //
                            n.Remove();
                            //
                            p = 0;
                            //
                            continue;
                        }
                    }
                    catch (ArgumentException)
                    {
                        Logging.Debug("Remove", "by no present", n.Element(Index.XXDateTime).Value, n.Element(Index.XXId).Value);
                        //
                        n.Remove();
                        //
                        p = 0;
                        //
                        continue;
                    }
                    //
                    RunningId = p;
                    //
                    break;
                }
                //
                if (q.Root.Elements(Index.XXMember).Count() <= 0)
                {
                    // Adds this process's entry when pruning left the queue empty, so the saved
                    // file is not left without members.
                    q.Root.Add(createProcess());
                }
                //
                putQueue(q);
                //
                if (RunningId == pid)
                {
                    // RunningId equals this PID only when this process's own entry is the oldest
                    // live one left.
                    Logging.Debug("I can run because there is no process.");
                    l_rv_ = false;
                }
                else
                {
                    Logging.Debug("I can not run because another one is.", RunningId.ToString());
                }
            }
            catch (Exception eX)
            {
                throw eX;
            }
            finally
            {
                Residence.Release(l);
            }
            //
            return l_rv_;
        }
        //
        // for singleton
        //
        private static Exclusive _this = new Exclusive();
        private Exclusive()
        {
            RunningId = 0;
            _process = Process.GetCurrentProcess();
            // The queue file is Index.ExclusionFileName directly under ApplicationPath.
            _path = string.Format(@"{0}\{1}", Common.GetInstance().ApplicationPath, Index.ExclusionFileName);
        }
    }
}
