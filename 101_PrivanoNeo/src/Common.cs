/*
 * Holds one shared instance that caches System.settings, read from the folder of this assembly, as
 * an XDocument and, when asked, as a name/value DataTable; SetSetting writes to disk and resets
 * both caches. Static helpers reach that cache through GetInstance, so the first GetSystemSettings
 * call triggers the load. Message texts come from an embedded XML resource keyed by ID and parsed
 * once under the same lock. The message getters read the instance's MessageID, so callers set it
 * first. The rest are stateless converters, name and path checks, display-name mappings and shared
 * screen state.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Privano.Neo
{
    /// <summary>
    /// NEO 共通クラス。
    /// システム設定 System.settings（&lt;settings&gt;&lt;setting name="キー"&gt;値&lt;/setting&gt;...）、
    /// メッセージ表、フォルダ/ファイル確認、値変換、各部が使う列挙を持ちます。
    /// </summary>
    public class Common
    {
        #region 列挙
        /// <summary>
        /// Several members differ only by case (Send, SEND, send). Enum.TryParse in
        /// GetSendOrReceive(string) is case-sensitive, so each spelling parses to its own member,
        /// and the display switch lists every one.
        /// </summary>
        public enum SendOrReceive { Send, Receive, BoxReceive, Document, Unknow, Box, SEND, RECEIVE, RECV, send, receive, NewContinuousReceive, OldContinuousComparisionReceive }
        /// <summary>
        /// SystemWarning has the same value as Warn, so the two cannot be told apart once
        /// converted.
        /// </summary>
        public enum ResultCode { Success, Skip, Warn, Error, Failure, Fatal, BackupError, DecompressError, SystemWarning = Warn }
        // JX（099 Receive）は Failure / Critical / SystemError を再試行の対象、Error / Fatal を対象外として比べます。
        public enum ErrorLevel { None, Warn, Failure, Critical, Error, Fatal, SystemError, Success = None, Warning = Warn }
        /// <summary>通信プログラムの終了コード。意味が同じものは全銀クライアント（109 ReturnCodeValues）と同じ値：
        /// 0 正常、2 通信エラー、6 中止、7 受信なし。</summary>
        public enum ReturnCode
        {
            /// <summary>
            /// Aliases share numbers (Success and NormalTermination are both 0), and the values
            /// have gaps such as 3 and 8, so an int cast to this enum may have no name.
            /// </summary>
            Success = 0, NormalTermination = 0, Warning = 1, Warn = 1, ErrorWithDetailOfPCCommunication = 2,
            Cancelled = 6, Canceled = 6, ReadOutRetryOverFileNotFound = 7, NormalTerminationWithUntreated = 9,
            Duplicated = 10, Skip = 11, Terminated = 12, Failure = 13, NeoError = 14, UserProgramTimeout = 15,
            UnhandledError = 99,
            // JX クライアント（098 Engine）：排他ファイル・Mutex が使えない（保留）、不測の事態
            SystemPending = 4, SystemError = 5
        }
        public enum ProxyMode { None, ProxySetting, DefaultProxy, JLIPS }
        // TypeA..C は設定の名前（098 Parameters）、Normal..NewStyle は 099 Helper.Backup の三つの形（同じ値）。
        public enum BackupFileNameType { Normal, OldStyle, NewStyle, TypeA = Normal, TypeB = OldStyle, TypeC = NewStyle }
        // 上書き（SaveOverWrite = Normal = GUI）と追番（SequentialNumberGiving = Console）。
        public enum MakeReceiveFileMode { Normal = 0, Console = 1, GUI = 0, SaveOverWrite = 0, SequentialNumberGiving = 1 }
        // 別名（No, zero）は先に置く：同じ値の名前が並ぶと ToString は二分探索で当たった名前を返すため、
        // この並びで Off / On が返ります（098 Parameters は Off.ToString() を引数の文字と比べます）。
        public enum IsDecompress { No = 0, Off = 0, On = 1 }
        public enum IsDuplicateExitCode { zero = 0, Off = 0, On = 1, False = 0 }
        /// <summary>
        /// NonControlled is the same value as NotWait (1); Wait is 0.
        /// </summary>
        public enum ExclusiveControl { Wait, NotWait, NonControlled = NotWait }
        public enum Protocol
        {
            /// <summary>
            /// Case variants such as JX, Jx and J are separate members. GetProtocolName folds them
            /// by upper-casing the name, so all of them display as JX.
            /// </summary>
            JX, JXC, ZGN, FTP, AFP, Afp, Jx, Jxc, J, Zgn, Z, ZG, Zt, ZENGIN, Zenginbasic, NEOZGN,
            ASNX, Aws, EDI, FC, Generic, IL, JCA, Jediam, KTF, SC, SFTP, SOAPCOM, TML, Webdav, cFAX,
            Http, Zengin, ASNX0101
        }
        /// <summary>受信情報ファイル(CSV)の列。並びが列の順になります。</summary>
        public enum ReceiveInformationDatColumns
        {
            /// <summary>
            /// A column's position equals its enum value: BackupFile is 0 and Suffix is 13.
            /// Inserting or reordering members shifts every later column index.
            /// </summary>
            BackupFile, Partner, File, SendOrReceive, Format, DocumentType, SelfSpecification, SelfUri,
            PartnerSpecification, PartnerUri, LastTransmissionDate, JxMessageID, IsMessageIDDoubly, Suffix
        }
        /// <summary>FormatDateTime の書式の種類。</summary>
        public enum StatementsType
        {
            /// <summary>
            /// FormatDateTime gives its own pattern only to Date, date, HyphenYMD, YyyyMM, YMDHMS
            /// and YMDHmsSSSDIGIT. Every other member falls through to "yyyy/MM/dd HH:mm:ss".
            /// </summary>
            DateTime, Date, date, DateTimes, YMDHMS, YMDHmsSSSDIGIT, HyphenYMD, YyyyMM, CSV, Execution,
            Fileset, Operation, ResultFormat, ResultWriting, Sql, Start
        }
        public enum BoxType { INPUT, BoxName, Flow, All }
        /// <summary>ライセンス種別（0 = 製品版、1 = 試用版）。</summary>
        public enum LicenseType { ProductMode = 0, FreeMode = 1, DemoMode = 2 }
        public enum FlowType
        {
            Empty, Normal, Send, Receive, SendAndReceive, Any, CommFlow, ContinuousReceive, Flow, Mod,
            ReceiveFlow, SendFlow, SendReceiveFlow, _DummyFlowType
        }
        public enum IconType
        {
            None, Root, RootJX, RootZGN, JXTreeRoot, ZgnTreeRoot, User, Flow, Schedule, FileMonitor, SendFile,
            ReceiveFile, RevFile, EmptyFile, NoFile, Receive, Send, System, Afp, DependenceF, FileReceiveRequest,
            FileSendRequest, FlowBox, FlowF, FlowReceiveFile, FlowSendFile, JXUser, NeoUser, NeoZengin, NoUser,
            ScheduleC, ScheduleSetting, TreeFEChi, TreeFFol, TreeFR, TreeFRC, TreeFRFol, TreeFRFolChi, TreeFS,
            TreeFSFol, TreeSChi, TreeUChi, UserJXClientRoot, UserReceiveBox, UserReceiveFile, UserSendFile,
            UserUnit, UserZgn, ZGNUser
        }
        /// <summary>設定画面をコマンドで開いたときの終了コード。</summary>
        public enum GuiExitCodes
        {
            /// <summary>
            /// Success and None are both 0; the other names run from 1 to 9 with one value each.
            /// </summary>
            Success = 0, None = 0, Closed = 1, Warning = 2, Invalid = 3, Argument = 4, Duplicate = 5,
            Unlicensed = 6, Expired = 7, Tampering = 8, Unknown = 9
        }
        /// <summary>JX 利用者設定の要素名（082 が DataRow の列名・XML の要素名として読む）。</summary>
        public static class KeywordUser
        {
            public const string User = "User";
            /// <summary>
            /// The constant's text is the name used in the data, so the element or column must
            /// carry this exact spelling.
            /// </summary>
            public const string Protcol = "Protcol";
            public const string Comment = "Comment";
            public const string JXC_HostURL = "JXC_HostURL";
            public const string JXC_SelfURI = "JXC_SelfURI";
            public const string JXC_UserURI = "JXC_UserURI";
            public const string JXC_SelfSpecification = "JXC_SelfSpecification";
            public const string JXC_UserSpecification = "JXC_UserSpecification";
            public const string JXC_IsHttpBasicCertification = "JXC_IsHttpBasicCertification";
            public const string JXC_HttpUser = "JXC_HttpUser";
            public const string JXC_HttpPassword = "JXC_HttpPassword";
            public const string JXC_ProxyMode = "JXC_ProxyMode";
            public const string JXC_ProxyServer = "JXC_ProxyServer";
            public const string JXC_ProxyUser = "JXC_ProxyUser";
            public const string JXC_ProxyPassword = "JXC_ProxyPassword";
            public const string JXC_IsSSLCertification = "JXC_IsSSLCertification";
            public const string JXC_ClientCertificateType = "JXC_ClientCertificateType";
            public const string JXC_SSLCertificationFileName = "JXC_SSLCertificationFileName";
            public const string JXC_SSLCertificationPassword = "JXC_SSLCertificationPassword";
            public const string JXC_ErrorRetryCount = "JXC_ErrorRetryCount";
            public const string JXC_ErrorRetryInterval = "JXC_ErrorRetryInterval";
            public const string JXC_NoFileRetryCount = "JXC_NoFileRetryCount";
            public const string JXC_NoFileRetryInterval = "JXC_NoFileRetryInterval";
        }
        /// <summary>
        /// GetTransactionName maps these names as strings; USendFile and LSendFileOfFlow get the
        /// same display name.
        /// </summary>
        public enum TransactionType { Normal, Flow, Protocol, User, USendFile, LSendFileOfFlow }
        /// <summary>WCF の名前付きパイプの宛先。082 が Info で受け 083 が Gui で呼ぶ画面の更新、083 が Service で受け
        /// JX クライアント（098：ResultService）と全銀クライアント（109：NEOZGN_SERVER）が呼ぶ結果の受け渡しは、それぞれ同じ宛先です。</summary>
        public enum WcfServices { Info, Service, Gui = Info, NEOZGN_SERVER = Service, ResultService = Service }
        /// <summary>
        /// GetOSVersion returns Vista for any Windows major version 6 or above and Xp below that.
        /// </summary>
        public enum OSVersion { Xp, Vista }
        #endregion

        /// <summary>クライアント証明書の種類（設定値）。</summary>
        public static readonly List<string> ClientCertificateType = new List<string> { "PKCS12File", "HardwareToken" };
        /// <summary>
        /// Both constants are 0, the index of "PKCS12File" in ClientCertificateType; index 1 is
        /// "HardwareToken".
        /// </summary>
        public const int ClientCertificateTypePKCS12File = 0;
        public const int ClientCertificateTypePKCS = 0;

        /// <summary>
        /// A bare file name; SystemSettingPath joins it to the assembly's folder, so the current
        /// directory plays no part.
        /// </summary>
        private const string SYSTEM_SETTINGS_FILE = "System.settings";
        /// <summary>
        /// Manifest resource name. If no resource has this name, GetManifestResourceStream returns
        /// null and the message table stays empty, so every ID counts as unknown.
        /// </summary>
        private const string MESSAGE_RESOURCE = "Privano.Neo.Resources.Message.xml";
        private static Common _instance;
        /// <summary>
        /// This one lock guards both singleton creation and the one-time build of the message
        /// table.
        /// </summary>
        private static readonly object _lock = new object();
        /// <summary>
        /// Built on the first message lookup and never rebuilt for the life of the process.
        /// </summary>
        private static Dictionary<string, XElement> _messages;

        /// <summary>
        /// Null before the first load and after a failed one; settingsDocument then tries to load
        /// again.
        /// </summary>
        private XDocument _systemSettings;
        /// <summary>
        /// Cleared whenever the document is reloaded or saved, so the next DataTableSystemSettings
        /// read rebuilds it from the new content.
        /// </summary>
        private DataTable _dataTableSystemSettings;

        private Common()
        {
            // MessageID starts empty rather than null, so the message getters can be called before
            // any ID is set.
            MessageID = string.Empty;
        }

        /// <summary>唯一のインスタンスを返します。</summary>
        public static Common GetInstance()
        {
            // The lock makes sure only one instance is ever created, even when threads race on the
            // first call.
            lock (_lock)
            {
                if (_instance == null) _instance = new Common();
                return _instance;
            }
        }

        #region パス
        /// <summary>NEO の設置フォルダ（この DLL のあるフォルダ）。</summary>
        public static string GetNeoRoot()
        {
            return Path.GetDirectoryName(typeof(Common).Assembly.Location);
        }

        /// <summary>設置フォルダ、または設置フォルダ内のファイル名のフルパスを返します。</summary>
        public static string GetAssembly(string name)
        {
            // Null or empty gives the folder itself; "NeoAutoOperation.exe" gives that file inside
            // the assembly folder.
            return string.IsNullOrEmpty(name) ? GetNeoRoot() : Path.Combine(GetNeoRoot(), name);
        }

        public string ApplicationPath { get { return GetNeoRoot(); } }
        public string MachineName { get { return Environment.MachineName; } }
        public string SystemSettingPath { get { return Path.Combine(GetNeoRoot(), SYSTEM_SETTINGS_FILE); } }
        #endregion

        #region システム設定
        /// <summary>System.settings を読み込みます。読めなければ false。</summary>
        public bool GetSystemSettingsDocument()
        {
            try
            {
                _systemSettings = XDocument.Load(SystemSettingPath);
                // The old table was built from the previous document, so it is dropped to be
                // rebuilt from the new one.
                _dataTableSystemSettings = null;
                return true;
            }
            catch (Exception)
            {
                // Any failure, such as a missing file or malformed XML, leaves the cache null;
                // readers then see no settings at all instead of an exception.
                _systemSettings = null;
                return false;
            }
        }

        private XDocument settingsDocument()
        {
            // A failed load leaves the field null, so while the file is missing or unreadable
            // every call tries the disk again.
            if (_systemSettings == null) GetSystemSettingsDocument();
            return _systemSettings;
        }

        private IEnumerable<XElement> settingElements()
        {
            XDocument doc = settingsDocument();
            // A missing document or root gives an empty sequence, so lookups return empty strings
            // instead of throwing.
            return doc == null || doc.Root == null ? Enumerable.Empty<XElement>() : doc.Root.Elements("setting");
        }

        /// <summary>System.settings の値を返します。無いときは空文字。</summary>
        public static string GetSystemSettings(string key)
        {
            // The first element with a matching name wins when names repeat. String == is ordinal
            // and case-sensitive, so "neoname" does not find "NeoName".
            XElement e = GetInstance().settingElements().FirstOrDefault(x => (string)x.Attribute("name") == key);
            return e == null ? string.Empty : e.Value;
        }

        /// <summary>名前が prefix で始まる設定要素を返します（JXReceiveFileListItem1.. など）。</summary>
        public static IEnumerable<XElement> GetSystemSettingsElements(string prefix)
        {
            // A missing name attribute counts as "". ToList takes a snapshot so a later reload
            // does not change the result. The prefix "JXReceiveFileListItem" matches Item1 and
            // also Item10.
            return GetInstance().settingElements()
                .Where(x => ((string)x.Attribute("name") ?? string.Empty).StartsWith(prefix, StringComparison.Ordinal)).ToList();
        }

        /// <summary>System.settings を SettingName / SettingValue の表に読み込みます。</summary>
        public bool GetSetting()
        {
            // Reloads the file from disk on every call, replacing the cached document before
            // building the table.
            if (!GetSystemSettingsDocument()) return false;
            DataTable dt = new DataTable("SystemSettings");
            dt.Columns.Add("SettingName", typeof(string));
            dt.Columns.Add("SettingValue", typeof(string));
            // Repeated names give repeated rows; an element without a name attribute gives a row
            // whose SettingName is null.
            foreach (XElement e in settingElements()) dt.Rows.Add((string)e.Attribute("name"), e.Value);
            _dataTableSystemSettings = dt;
            return true;
        }

        public DataTable DataTableSystemSettings
        {
            get
            {
                // If GetSetting fails the field stays null, so this property can return null.
                if (_dataTableSystemSettings == null) GetSetting();
                return _dataTableSystemSettings;
            }
        }

        /// <summary>設定を書き込みます（無い名前は追加）。</summary>
        public bool SetSetting(Dictionary<string, string> settings)
        {
            try
            {
                // The file is read again here rather than taken from the cache, so edits made on
                // disk since the last load are kept. A missing file starts a fresh settings root.
                XDocument doc = File.Exists(SystemSettingPath) ? XDocument.Load(SystemSettingPath) : new XDocument(new XElement("settings"));
                foreach (KeyValuePair<string, string> pair in settings)
                {
                    // Only the first element with the name is updated; any later duplicates keep
                    // their old text.
                    XElement e = doc.Root.Elements("setting").FirstOrDefault(x => (string)x.Attribute("name") == pair.Key);
                    // A null value is written as empty text, so a later read returns "" rather
                    // than null.
                    if (e == null) doc.Root.Add(new XElement("setting", new XAttribute("name", pair.Key), pair.Value ?? string.Empty));
                    else e.Value = pair.Value ?? string.Empty;
                }
                doc.Save(SystemSettingPath);
                // The saved document becomes the cache at once, so readers see the new values
                // without another load.
                _systemSettings = doc;
                _dataTableSystemSettings = null;
                return true;
            }
            catch (Exception ex)
            {
                // Every failure is logged and reported as false, and nothing is rethrown;
                // ElementInsert turns that false into an IOException.
                Logging.DebugException(ex);
                return false;
            }
        }

        public static string GetNeoName() { return GetSystemSettings("NeoName"); }
        public static string GetOperationDate()
        {
            string value = GetSystemSettings("OperationDate");
            // With no OperationDate setting, this falls back to today in the current culture's
            // short date pattern.
            return string.IsNullOrEmpty(value) ? DateTime.Now.ToString("d") : value;
        }
        /// <summary>
        /// These version getters return the fixed text "1.0" and do not read any setting.
        /// </summary>
        public static string GetLogVersion() { return "1.0"; }
        public static string GetAfpResultHistoryVersion() { return "1.0"; }
        public static string GetJXSettingsVersion() { return "1.0"; }
        #endregion

        #region メッセージ
        /// <summary>メッセージ表のキー（8桁のメッセージID）。</summary>
        public string MessageID { get; set; }

        /// <summary>
        /// On the first call, reads every Message element into the table under the lock. When IDs
        /// repeat, the last one wins. Later lookups read the finished dictionary outside the lock.
        /// </summary>
        private static XElement message(string id)
        {
            lock (_lock)
            {
                if (_messages == null)
                {
                    _messages = new Dictionary<string, XElement>();
                    using (Stream s = typeof(Common).Assembly.GetManifestResourceStream(MESSAGE_RESOURCE))
                    {
                        // A missing resource leaves the table empty but marked as built, so the
                        // load is not tried again.
                        if (s != null)
                            foreach (XElement e in XDocument.Load(s).Root.Elements("Message"))
                                _messages[(string)e.Attribute("ID")] = e;
                    }
                }
            }
            XElement found;
            // A null ID returns null here instead of reaching TryGetValue, which throws on a null
            // key.
            return id != null && _messages.TryGetValue(id, out found) ? found : null;
        }

        /// <summary>MessageID の固定文。表に無い ID はその ID を示します。</summary>
        public string GetFixedMessage()
        {
            XElement e = message(MessageID);
            // An unknown ID is shown in brackets: "12345678" not in the table gives "[12345678]".
            // A known ID with no Fixed element gives null.
            return e == null ? string.Format("[{0}]", MessageID) : (string)e.Element("Fixed");
        }

        /// <summary>MessageID の可変文に値を埋めます。書式が無いときは値を並べます。</summary>
        public string GetVariableMessage(params string[] values)
        {
            // A null array counts as no values.
            values = values ?? new string[0];
            XElement e = message(MessageID);
            string format = e == null ? null : (string)e.Element("Variable");
            if (string.IsNullOrEmpty(format))
                return values.Length == 0 ? string.Empty : "(" + string.Join(", ", values) + ")";
            // Replaces %1, %2 and so on in order. "File %1 for %2" with ("a.txt", "U1") gives
            // "File a.txt for U1". Extra values are ignored, and unfilled placeholders stay as
            // they are.
            for (int i = 0; i < values.Length; i++) format = format.Replace("%" + (i + 1), values[i]);
            return format;
        }

        /// <summary>MessageID の対処方法。</summary>
        public string GetGuidance()
        {
            XElement e = message(MessageID);
            // A missing message or Guidance element gives "" rather than null.
            return e == null ? string.Empty : (string)e.Element("Guidance") ?? string.Empty;
        }

        /// <summary>
        /// These four show modal OK-only boxes that differ only in their icon.
        /// </summary>
        public static void ShowMessageError(string message, string caption) { MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Error); }
        public static void ShowMessageWarn(string message, string caption) { MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning); }
        public static void ShowMessageInfo(string message, string caption) { MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information); }
        public static void ShowMessageStop(string message, string caption) { MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Stop); }
        #endregion

        #region 確認
        /// <summary>フォルダが無ければ作成します。作れなければ message に理由を入れて false。</summary>
        public bool CheckFolder(string path, string name, ref string message)
        {
            try
            {
                // CreateDirectory also creates any missing parent folders; message is left alone
                // on success.
                if (!Directory.Exists(path)) Directory.CreateDirectory(path);
                return true;
            }
            catch (Exception ex)
            {
                // Only on failure does message receive the exception text.
                message = ex.Message;
                return false;
            }
        }

        /// <summary>ファイルの有無。</summary>
        public bool CheckFile(string path, string name)
        {
            return File.Exists(path);
        }

        /// <summary>設置ドライブの空きが無いとき true。</summary>
        public bool CheckDiskFull()
        {
            try
            {
                // Returns true only when the install drive reports zero bytes free; any error
                // while reading the drive gives false.
                return new DriveInfo(Path.GetPathRoot(GetNeoRoot())).AvailableFreeSpace <= 0;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>例外がディスク容量不足（ERROR_HANDLE_DISK_FULL / ERROR_DISK_FULL）によるとき true。</summary>
        public bool CheckDiskFull(Exception ex)
        {
            // For Win32-based HRESULTs the low 16 bits hold the Win32 error code: 0x27 is
            // ERROR_HANDLE_DISK_FULL and 0x70 is ERROR_DISK_FULL. Failing both, any exception also
            // counts when the drive has no free space.
            int code = System.Runtime.InteropServices.Marshal.GetHRForException(ex) & 0xFFFF;
            return code == 0x27 || code == 0x70 || CheckDiskFull();
        }

        /// <summary>箱名（利用者名・ファイル名）に使えない文字が無いとき true。</summary>
        public static bool CheckBoxName(string name, BoxType type)
        {
            if (string.IsNullOrEmpty(name)) return false;
            // Rejects the nine listed characters and any leading or trailing whitespace: " Box"
            // and "A:B" both give false.
            return name.IndexOfAny("\\/:*?\"<>|".ToCharArray()) < 0 && name.Trim().Length == name.Length;
        }
        #endregion

        #region 値変換
        public static string TryParseString(object value)
        {
            // Null and DBNull become "", so the parsers below never receive null.
            return value == null || value is DBNull ? string.Empty : value.ToString();
        }
        public static int TryParseInt(object value)
        {
            int result;
            // Text that cannot be parsed, including values too large for int, gives 0, which
            // cannot be told apart from a real "0".
            return int.TryParse(TryParseString(value), out result) ? result : 0;
        }
        public static long TryParseInt64(object value)
        {
            long result;
            return long.TryParse(TryParseString(value), out result) ? result : 0L;
        }
        public static bool TryParseBool(object value)
        {
            bool result;
            // Only "true" in any letter case, with surrounding spaces allowed, gives true; "1" and
            // "yes" give false.
            return bool.TryParse(TryParseString(value), out result) && result;
        }
        public static DateTime TryParseDateTime(object value)
        {
            DateTime result;
            // Parses with the current culture; failure gives DateTime.MinValue.
            return DateTime.TryParse(TryParseString(value), out result) ? result : DateTime.MinValue;
        }
        public static bool IsNumeric(string value)
        {
            // char.IsDigit accepts any Unicode decimal digit but no sign or separator, so "-1",
            // "1.5" and "" are all false.
            return !string.IsNullOrEmpty(value) && value.All(char.IsDigit);
        }

        /// <summary>書式の種類に応じて日時を文字列にします。</summary>
        public static string FormatDateTime(StatementsType type, DateTime value)
        {
            // In custom formats, "/" and ":" stand for the current culture's date and time
            // separators, so the output can differ from culture to culture.
            switch (type)
            {
                case StatementsType.Date:
                case StatementsType.date: return value.ToString("yyyy/MM/dd");
                case StatementsType.HyphenYMD: return value.ToString("yyyy-MM-dd HH:mm:ss");   // 102 の予定一覧の実行日時（同じ日の回を分ける）
                case StatementsType.YyyyMM: return value.ToString("yyyy/MM");   // 104 の月一覧（項目は TryParseDateTime で月初めに戻る）
                case StatementsType.YMDHMS: return value.ToString("yyyyMMddHHmmss");
                case StatementsType.YMDHmsSSSDIGIT: return value.ToString("yyyyMMddHHmmssfff");
                default: return value.ToString("yyyy/MM/dd HH:mm:ss");
            }
        }

        /// <summary>フォルダとその中の読み取り専用属性を外します。</summary>
        public static void RemoveReadonlyAttribute(DirectoryInfo directory)
        {
            // Only the ReadOnly bit is cleared; all other attributes are kept.
            directory.Attributes &= ~FileAttributes.ReadOnly;
            foreach (FileInfo f in directory.GetFiles()) f.Attributes &= ~FileAttributes.ReadOnly;
            // Recurses depth-first into every subfolder, so the whole tree below the folder is
            // changed.
            foreach (DirectoryInfo d in directory.GetDirectories()) RemoveReadonlyAttribute(d);
        }
        #endregion
        #region 画面・結果の受け渡し
        /// <summary>ツリーで選んでいるもの（082 の画面と 107 のツリーが共有します）。</summary>
        public string NeoSelectedUser { get; set; }
        /// <summary>
        /// These selection fields live on the singleton, so every screen that calls GetInstance
        /// shares the same values.
        /// </summary>
        public string NeoSelectedFile { get; set; }
        public string NeoSelectedFlow { get; set; }
        public string NeoSelectedProtocol { get; set; }
        public string NeoSelectedSchedule { get; set; }
        public string NeoSelectedFileMonitor { get; set; }
        public IconType NeoSelectedIconType { get; set; }
        public FlowType NeoParentFlowType { get; set; }
        public bool IsProcessing { get; set; }
        public bool IsSettingUpdate { get; set; }
        /// <summary>画面の操作ログペイン（082）：読んだログ、状態で選んだログ、表示する頁のログ。</summary>
        public IEnumerable<XElement> Logs { get; set; }
        /// <summary>
        /// Plain holders for the log sequences; nothing in this class fills them or filters them.
        /// </summary>
        public IEnumerable<XElement> SelectedLogs { get; set; }
        public IEnumerable<XElement> TopLogs { get; set; }

        /// <summary>コマンドで開いた設定画面の結果（終了コードとメッセージ）。</summary>
        public int ExitCode { get; set; }
        /// <summary>
        /// Plain holders on the singleton; nothing in this class fills them.
        /// </summary>
        public string FixedMessage { get; set; }
        public string VariableMessage { get; set; }
        public string Guidance { get; set; }
        #endregion

        #region 名前・書式
        /// <summary>
        /// Fixed version strings, like GetLogVersion above.
        /// </summary>
        public static string GetAfpSettingsVersion() { return "1.0"; }
        public static string GetAfpResultVersion() { return "1.0"; }
        public static string GetAfpRecentResultVersion() { return "1.0"; }
        public static string GetScheduleSettingsVersion() { return "1.0"; }
        public static string GetFileMoniterSettingsVersion() { return "1.0"; }
        public static string GetZGNSettingsVersion() { return "1.0"; }
        /// <summary>System.settings の Version（製品の版）。</summary>
        public static string GetSystemSettingsVersion() { return GetSystemSettings("Version"); }

        /// <summary>手順の表示名（JX 系は JX、全銀系は ZGN）。</summary>
        public static string GetProtocolName(Protocol protocol) { return GetProtocolName(protocol.ToString()); }
        /// <summary>
        /// Compares in upper case. J or any JX name gives "JX". Z, ZT, NEOZGN and names starting
        /// with ZG or ZENGIN give "ZGN", so "Zenginbasic" gives "ZGN". Anything else, such as
        /// "ASNX", comes back unchanged in its original case. Null gives "".
        /// </summary>
        public static string GetProtocolName(string protocol)
        {
            string p = (protocol ?? string.Empty).ToUpperInvariant();
            if (p == "J" || p.StartsWith("JX")) return "JX";
            if (p == "Z" || p.StartsWith("ZG") || p.StartsWith("ZENGIN") || p == "NEOZGN" || p == "ZT") return "ZGN";
            return protocol ?? string.Empty;
        }

        /// <summary>送受信区分の表示名。</summary>
        public static string GetSendOrReceive(SendOrReceive sendOrReceive)
        {
            // Document, Unknow and the continuous-receive members have no display text and show
            // their member name.
            switch (sendOrReceive)
            {
                case SendOrReceive.Send: case SendOrReceive.SEND: case SendOrReceive.send: return "送信";
                case SendOrReceive.BoxReceive: case SendOrReceive.Box: return "BOX受信";
                case SendOrReceive.Receive: case SendOrReceive.RECEIVE: case SendOrReceive.RECV: case SendOrReceive.receive: return "受信";
                default: return sendOrReceive.ToString();
            }
        }

        /// <summary>ログに書かれた送受信区分（Send / Receive / BoxReceive ...）の表示名。空や知らない値はそのまま。</summary>
        public static string GetSendOrReceive(string sendOrReceive)
        {
            SendOrReceive value;
            // Null, empty or unknown text is returned unchanged, with null becoming "".
            // Enum.TryParse also accepts numbers, so "1" parses to Receive and displays as 受信.
            if (string.IsNullOrEmpty(sendOrReceive) || !Enum.TryParse(sendOrReceive, out value)) return sendOrReceive ?? string.Empty;
            return GetSendOrReceive(value);
        }

        /// <summary>実行ログの Extend2（起動した命令行を " -" で切ったもの）を、空でない指示子ごとの一覧にします（082）。
        /// 先頭の実行プログラムのパス（"\" を含む項）は指示子でないので除きます。</summary>
        public static ArrayList GetExtend2Paramaters(string[] extend2, bool isFlow)
        {
            var list = new ArrayList();
            foreach (var item in extend2 ?? new string[0])
            {
                var value = item.Trim();
                // Skips empty items and every item that contains a backslash or slash, not only
                // the first item.
                if (value.Length == 0 || value.IndexOf('\\') >= 0 || value.IndexOf('/') >= 0) continue;
                // フローの再実行は -Flow を、ファイル送受信は -User を頭に付けた形で照合します
                if (isFlow && value.StartsWith("Flow ")) value = "-" + value;
                if (value.StartsWith("User ")) value = "-" + value;
                list.Add(value);
            }
            return list;
        }

        /// <summary>全銀の実行ログの Extend2 を指示子ごとの一覧にします（先頭の "-" は取ります）。</summary>
        public static ArrayList GetExtend2ZgnParameters(string[] extend2)
        {
            var list = new ArrayList();
            foreach (var item in extend2 ?? new string[0])
            {
                // TrimStart removes every leading dash: " -User U1 " becomes "User U1".
                var value = item.Trim().TrimStart('-');
                if (value.Length == 0 || value.IndexOf('\\') >= 0 || value.IndexOf('/') >= 0) continue;
                list.Add(value);
            }
            return list;
        }

        /// <summary>実行ログの Transaction の表示名。</summary>
        public static string GetTransactionName(string transaction)
        {
            // Null falls to the default branch and returns "".
            switch (transaction ?? string.Empty)
            {
                case "Flow": return "フロー";
                case "Protocol": return "手順";
                case "User": return "利用者";
                case "USendFile": case "LSendFileOfFlow": return "送信ファイル";
                case "Normal": return "通常";
                default: return transaction ?? string.Empty;
            }
        }

        /// <summary>再実行の表示（実行ログの ReExecute が true のとき「再実行」）。</summary>
        public static string GetReExecuteText(string reExecute, string status)
        {
            // Only "true" in any letter case gives the text; null or any other value gives "".
            return string.Equals(reExecute, "true", StringComparison.OrdinalIgnoreCase) ? "再実行" : string.Empty;
        }

        /// <summary>値が無い（null / DBNull）ときは代わりの値。</summary>
        public static string Nz(object value, string replacement)
        {
            // Same null and DBNull test as TryParseString, but the caller chooses the fallback.
            return value == null || value is DBNull ? replacement : value.ToString();
        }

        /// <summary>値が空でなければ区切りを付けて返します。</summary>
        public static string GetValueWithSeparater(string value, string separator)
        {
            // ("A", ",") gives "A,"; a null or empty value gives "" with no separator.
            return string.IsNullOrEmpty(value) ? string.Empty : value + separator;
        }

        /// <summary>引数の文字列から指示子（"-File " など）を取り除きます。</summary>
        public static string ReplaceString(string value, string keyword)
        {
            // Removes every occurrence, not only a leading one: ("-File a.txt", "-File ") gives
            // "a.txt". string.Replace throws on a null or empty keyword, so callers must pass real
            // text.
            return (value ?? string.Empty).Replace(keyword, string.Empty);
        }

        /// <summary>WCF の名前付きパイプのアドレス（関連IDがあれば末尾に付けます）。</summary>
        public static string GetWcfEndPointAddress(WcfServices service, string relationId = null)
        {
            // Built from the namespace Privano.Neo and the service's enum name. Aliases share a
            // value, so Gui and Info give the same address.
            string address = string.Format("net.pipe://localhost/{0}/{1}", typeof(Common).Namespace, service);
            return string.IsNullOrEmpty(relationId) ? address : address + "/" + relationId;
        }

        /// <summary>表示しないログID：082 frmFilter が HiddenLogID1 から HiddenLogID100 に書く 100 の枠（8 桁でない値の枠は null）。</summary>
        public static ArrayList GetHiddenLogIDs()
        {
            ArrayList ids = new ArrayList();
            // Always returns exactly 100 entries: index 0 is HiddenLogID1 and index 99 is
            // HiddenLogID100.
            for (int i = 1; i <= 100; i++)
            {
                // GetSystemSettings returns "" for a missing key, so Trim never meets null.
                string id = GetSystemSettings("HiddenLogID" + i).Trim();
                // Only the length is checked, so "1234567" gives null and any 8 characters are
                // kept.
                ids.Add(id.Length == 8 ? id : null);
            }
            return ids;
        }

        public static OSVersion GetOSVersion()
        {
            // Any Windows major version of 6 or above is reported as Vista.
            return Environment.OSVersion.Version.Major >= 6 ? OSVersion.Vista : OSVersion.Xp;
        }
        #endregion

        #region 名前・ファイルの確認
        public static bool CheckDateTime(string value)
        {
            DateTime result;
            // Parses with the current culture, so the same text can pass on one machine and fail
            // on another.
            return DateTime.TryParse(value, out result);
        }

        public static DateTime GetFileLastWriteTime(string path)
        {
            // A missing file gives DateTime.MinValue, which callers can test for directly.
            return File.Exists(path) ? File.GetLastWriteTime(path) : DateTime.MinValue;
        }

        /// <summary>JX 利用者の設定ファイル Settings\JX\&lt;利用者&gt;.xml があるとき true。</summary>
        public static bool IsExistJXUser(string user)
        {
            // Builds <install folder>\Settings\JX\<user>.xml; a null or empty user gives false
            // without touching the disk.
            return !string.IsNullOrEmpty(user) && File.Exists(Path.Combine(Path.Combine(Path.Combine(GetNeoRoot(), "Settings"), "JX"), user + ".xml"));
        }

        /// <summary>プロセスが応答しているか。Mono は Process.Responding にいつも false を答えるため、Windows 以外では動いていれば応答とみなします。</summary>
        public static bool IsResponding(System.Diagnostics.Process process)
        {
            // Process.Responding is used only on Windows NT-family systems; elsewhere any process
            // that has not exited counts as responding.
            if (Environment.OSVersion.Platform == PlatformID.Win32NT) return process.Responding;
            return !process.HasExited;
        }

        /// <summary>ファイル名（フォルダーを含むパスでもよい：呼び出し元は送受信データファイルのパスを渡します）に使えない文字が無いとき true。</summary>
        public static bool IsFileNameCorrect(string name)
        {
            if (string.IsNullOrEmpty(name)) return false;
            // Splits at the last separator: "C:\data\a.txt" gives folder "C:\data\" and file
            // "a.txt". "C:\data\" leaves an empty file part and fails.
            int last = name.LastIndexOfAny(new[] { '\\', '/' });
            string folder = name.Substring(0, last + 1), file = name.Substring(last + 1);
            // The folder part may contain ":" for the drive, but the file part may not, since ":"
            // appears in its banned list.
            return file.Length > 0
                && folder.IndexOfAny(Path.GetInvalidPathChars().Concat("*?\"<>|".ToCharArray()).ToArray()) < 0
                && file.IndexOfAny(Path.GetInvalidFileNameChars().Concat("\\/:*?\"<>|".ToCharArray()).ToArray()) < 0;
        }

        /// <summary>プログラムやデータのファイルを絶対パスで指定しているかを確かめます。</summary>
        public static FileCheckedResults CheckAbsoluteFileName(string path)
        {
            // The checks run in this order, so the first failure decides the result: "data\a.txt"
            // gives NotAbsolutePath, and "Z:\a.txt" with no drive Z gives DriveNotExist.
            if (string.IsNullOrEmpty(path) || path.Trim().Length == 0) return FileCheckedResults.Empty;
            if (path.IndexOfAny(Path.GetInvalidPathChars().Concat("*?\"<>|".ToCharArray()).ToArray()) >= 0) return FileCheckedResults.InvalidCharExist;
            if (!Path.IsPathRooted(path)) return FileCheckedResults.NotAbsolutePath;
            if (!Directory.Exists(Path.GetPathRoot(path))) return FileCheckedResults.DriveNotExist;
            return File.Exists(path) ? FileCheckedResults.OK : FileCheckedResults.NotFound;
        }

        /// <summary>名前（フロー名・箱名）に使えない文字が無いとき true。</summary>
        public static bool IsNameCorrectPattern(string name) { return IsNameCorrectPattern(name, BoxType.INPUT); }
        public static bool IsNameCorrectPattern(string name, BoxType type) { return CheckBoxName(name, type); }
        #endregion

        #region 常駐・トレース
        /// <summary>自動起動の登録（IsStartUp = false）または削除（true）の指示。</summary>
        public bool IsStartUp { get; set; }

        /// <summary>NeoAutoOperation.exe をログオン時の自動起動（HKCU Run）に登録または削除します。</summary>
        public bool StartUp()
        {
            // CreateSubKey opens the Run key, or creates it when it is missing.
            using (Microsoft.Win32.RegistryKey run = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@"Software\Microsoft\Windows\CurrentVersion\Run"))
            {
                // If NeoName is not set, the registry value is named "Neo".
                string name = string.IsNullOrEmpty(GetNeoName()) ? "Neo" : GetNeoName();
                // With throwOnMissingValue false, DeleteValue does nothing when the value is
                // absent. The stored path is quoted so that a folder containing spaces still
                // starts correctly.
                if (IsStartUp) run.DeleteValue(name, false);
                else run.SetValue(name, "\"" + GetAssembly("NeoAutoOperation.exe") + "\"");
            }
            // Always returns true; registry errors are thrown as exceptions rather than returned
            // as false.
            return true;
        }

        /// <summary>更新インストール（097 Element Insert）：System.settings に無い設定要素を既定値で加えます（ある値は変えません）。</summary>
        public void ElementInsert()
        {
            // Each row pairs a setting name with the default written when that name is absent.
            string[,] defaults = {
                { "NeoName", "NEO" }, { "Version", "" }, { "SerialNo", "" }, { "LicenseKey", "" }, { "InstallDate", "" },
                { "LicenseRenewalDate", "" }, { "IsStartUpScheduler", "False" }, { "IsStartUpFileMonitor", "False" },
                { "OutputOperationLogFolder", @"Log\Operation" }, { "OutputExecuteLogFolder", @"Log\Execute" },
                { "OutputOperationLogLevel", "Info" }, { "LogStoragePeriod", "30" },
                // Neo.exe の主画面（082 frmMain.getSystemSettings）が読む窓・ペインの大きさ、ログ表示の絞り込みと色
                { "FormWindowState", "0" }, { "DesktopLocationX", "0" }, { "DesktopLocationY", "0" },
                { "FormSizeWidth", "800" }, { "FormSizeHeight", "600" }, { "TreeSizeWidth", "200" }, { "TreeViewPattern", "flow" },
                { "OperationLogPainSizeHeight", "240" }, { "SchedulePainSizeHeight", "120" }, { "IsShowToolBar", "True" },
                { "LogPainSort", "date" }, { "LogShowSelect", "All" }, { "ExecuteSuccess", "True" }, { "ExecuteFailure", "True" },
                { "ExecuteCancel", "True" }, { "OperationInfo", "True" }, { "OperationWarn", "True" }, { "OperationError", "True" },
                { "OperationFatal", "True" }, { "IsHiddenLogID", "False" }, { "ColorLogOddLine", "FFFFFF" }, { "ColorLogEvenLine", "F0F0F0" },
                { "ColorRetryOk", "FFE0B0" }, { "ColorRetryNg", "FFC0C0" }, { "ColorSelectRow", "3399FF" },
                { "FilterLocationX", "0" }, { "FilterLocationY", "0" } };
            // Reloads first so the check sees the file on disk. If the file exists but cannot be
            // read, every name looks missing, SetSetting fails to load it, and the IOException
            // below is thrown.
            GetSystemSettingsDocument();
            Dictionary<string, string> missing = new Dictionary<string, string>();
            for (int i = 0; i < defaults.GetLength(0); i++)
            {
                // Name matching is exact and case-sensitive, so a setting stored under a different
                // letter case gets a second element added.
                if (!settingElements().Any(x => (string)x.Attribute("name") == defaults[i, 0])) missing.Add(defaults[i, 0], defaults[i, 1]);
            }
            // Throws an IOException carrying the settings path when the save fails; nothing is
            // written when no names are missing.
            if (missing.Count > 0 && !SetSetting(missing)) throw new IOException(SystemSettingPath);
        }

        /// <summary>ネットワークトレース（System.Net）を構成ファイルに書く／外します。</summary>
        public void SetConfig(bool traceSwitch, string traceFilePath, string configFileName)
        {
            // A missing config file starts a new configuration root.
            XDocument config = File.Exists(configFileName) ? XDocument.Load(configFileName) : new XDocument(new XElement("configuration"));
            // Removes every existing system.diagnostics block first, so turning tracing off leaves
            // none and repeated calls never add a duplicate.
            config.Root.Elements("system.diagnostics").Remove();
            if (traceSwitch)
            {
                // Sends the System.Net trace source at Verbose level, with hex dumps, to a shared
                // TextWriterTraceListener that writes to traceFilePath and flushes after each
                // write.
                config.Root.Add(new XElement("system.diagnostics",
                    new XElement("sources", new XElement("source", new XAttribute("name", "System.Net"), new XAttribute("tracemode", "includehex"),
                        new XElement("listeners", new XElement("add", new XAttribute("name", "System.Net"))))),
                    new XElement("switches", new XElement("add", new XAttribute("name", "System.Net"), new XAttribute("value", "Verbose"))),
                    new XElement("sharedListeners", new XElement("add", new XAttribute("name", "System.Net"),
                        new XAttribute("type", "System.Diagnostics.TextWriterTraceListener"), new XAttribute("initializeData", traceFilePath ?? string.Empty))),
                    new XElement("trace", new XAttribute("autoflush", "true"))));
            }
            // The file is saved in both cases, so turning tracing off also creates the config file
            // when it did not exist.
            config.Save(configFileName);
        }
        #endregion
    }
}

