/*
 * Drives the JX client classes Send, Receive, Engine, Parameters and VerboseControl over HTTP
 * against a local JxServer. JxSandbox builds a temp root holding copies of the test binaries, the
 * Data\JX and Temp\Zip folders and a minimal System.settings. It then creates an AppDomain based
 * at that root and unwraps a JxJobs proxy in it, so the client's root-relative paths resolve
 * inside the sandbox. Tests call JxJobs methods through the proxy, and these configure the client
 * objects, run them and return codes or strings. Disposing the sandbox unloads the domain and then
 * deletes the folder.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using JxServerStandIn;
using Privano.Neo;
using Privano.Neo.JxClient;
using Xunit;

namespace CsTests
{
    // NeoJxClient (098) and 099's JX methods against the JX server stand-in (stubs/JxServer).
    // The licence gate stays in force (SubMain answers 8), so the jobs call Send / Receive / Parameters directly,
    // each in its own AppDomain whose base (the Neo root) is a fresh temp folder.
    public sealed class JxSandbox : IDisposable
    {
        /// <summary>
        /// Temp folder that is the sandbox domain's base; tests build their input and output paths
        /// under it.
        /// </summary>
        public readonly string Root;
        private readonly AppDomain _domain;
        /// <summary>
        /// Proxy to the JxJobs instance living in the sandbox domain; every call on it runs there.
        /// </summary>
        public readonly JxJobs Jobs;

        public JxSandbox()
        {
            // A GUID in the folder name keeps concurrent or repeated sandboxes apart.
            Root = Path.Combine(Path.GetTempPath(), "neojx-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Root);
            // Copies every .dll and .exe from the test output into the root, so the new domain,
            // which probes its own base, can load JxJobs and the client assemblies.
            foreach (string f in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(f => f.EndsWith(".dll") || f.EndsWith(".exe")))
                File.Copy(f, Path.Combine(Root, Path.GetFileName(f)));
            // 097 の導入で作られるフォルダ（受信の一時ファイルと解凍）
            Directory.CreateDirectory(Path.Combine(Root, "Data", "JX"));
            Directory.CreateDirectory(Path.Combine(Root, "Temp", "Zip"));
            // Minimal system settings: logs go under Log\Operation and Log\Execute of the root,
            // event-log and debug output are off, and the serial number and licence key are empty.
            File.WriteAllText(Path.Combine(Root, "System.settings"),
                "<?xml version=\"1.0\" encoding=\"utf-8\"?>\n<settings>\n" +
                "  <setting name=\"NeoName\">NEO</setting>\n  <setting name=\"LogStoragePeriod\">30</setting>\n" +
                "  <setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>\n" +
                "  <setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>\n" +
                "  <setting name=\"OutputOperationLogLevel\">Info</setting>\n" +
                "  <setting name=\"IsOutputOperationLogToEventLog\">false</setting>\n" +
                "  <setting name=\"IsOutputExecuteLogToEventLog\">false</setting>\n" +
                "  <setting name=\"IsOutPutDebugLog\">false</setting>\n  <setting name=\"JXDelimiter\">,</setting>\n" +
                "  <setting name=\"JXWatchTimerForNoReply\">60</setting>\n" +
                "  <setting name=\"JXReceiveFileListItem4\">false</setting>\n" +
                "  <setting name=\"SerialNo\"></setting>\n  <setting name=\"LicenseKey\"></setting>\n" +
                "  <setting name=\"InstallDate\">2020/01/01</setting>\n</settings>\n");
            // Only ApplicationBase is set. CreateInstanceAndUnwrap then loads JxJobs from the
            // copies in Root and returns a proxy.
            _domain = AppDomain.CreateDomain("neojx", null, new AppDomainSetup { ApplicationBase = Root });
            Jobs = (JxJobs)_domain.CreateInstanceAndUnwrap(typeof(JxJobs).Assembly.FullName, typeof(JxJobs).FullName);
        }

        public string PathOf(string name) { return Path.Combine(Root, name); }

        public void Dispose()
        {
            // The domain is unloaded before the folder is deleted, so nothing in it still works in
            // the folder. An IOException from the delete is ignored.
            AppDomain.Unload(_domain);
            try { Directory.Delete(Root, true); } catch (IOException) { }
        }
    }

    // Runs inside the sandbox domain.
    public class JxJobs : MarshalByRefObject
    {
        /// <summary>
        /// Builds the HTTP settings for either direction: each URI is "urn:" plus the id and each
        /// specification is the bare id. For example, http(url, "SHOP", "MAKER") gives SelfUri
        /// urn:SHOP and UserUri urn:MAKER, with no proxy and a Timeout of 10.
        /// </summary>
        private static HttpParameters http(string url, string self, string partner)
        {
            return new HttpParameters
            {
                HostUrl = url, SelfUri = "urn:" + self, SelfSpecification = self, UserUri = "urn:" + partner, UserSpecification = partner,
                ProxyMode = Common.ProxyMode.None, Timeout = 10
            };
        }

        /// <summary>self から partner へ送り、戻りコードを返します。</summary>
        public int SendFile(string url, string self, string partner, string dataFile, string format, string compressType, bool backup, string backupName,
            bool deleteSent, bool retry = false, int retryCount = 0, int retryInterval = 0)
        {
            // The partner becomes User, while file id S1, document type ORDERS and backup name
            // type TypeA are fixed. backupName is used only when backup is true.
            Send send = new Send(new Logging())
            {
                User = partner, File = "S1", HttpParameters = http(url, self, partner), DataFileName = dataFile, FormatType = format,
                DocumentType = "ORDERS", CompressType = compressType, IsDataBackup = backup, BackupFileNameType = Common.BackupFileNameType.TypeA,
                BackupFileName = backupName, IsDeleteSendFile = deleteSent
            };
            // Retry settings are written after construction onto the HttpParameters object that
            // the initializer created. The count and interval are set even when retry is false.
            send.HttpParameters.IsConnectionErrorRetry = retry;
            send.HttpParameters.ErrorRetryCount = retryCount;
            send.HttpParameters.ErrorRetryInterval = retryInterval;
            send.Execute();
            // ReturnCode is cast to int so that a plain number crosses back to the test domain.
            return (int)send.ReturnCode;
        }

        /// <summary>受信の -Starter（AFP のとき利用者ごとの受信情報ファイルも書きます）。</summary>
        public string Starter { get; set; }

        /// <summary>self として partner からの文書を受けます。files: File,FormatType,ReceiveDataFileName の組。</summary>
        public int ReceiveFiles(string url, string self, string partner, Common.SendOrReceive mode, bool sequential, bool deleteDuplicated,
            string informationFile, string boxInformationFile, string backupName, string zeroByteFile, params string[] files)
        {
            // The first triple's file id becomes the receive's File. A non-null zeroByteFile turns
            // on both IsMakeZeroByteFile and IsNoReceiveFile, and null strings become empty ones.
            Receive receive = new Receive(new Logging())
            {
                User = partner, File = files[0], SendOrReceive = mode, HttpParameters = http(url, self, partner),
                ReceiveInformationFileName = boxInformationFile ?? string.Empty, IsMakeZeroByteFile = zeroByteFile != null,
                ZeroByteFileName = zeroByteFile ?? string.Empty, IsNoReceiveFile = zeroByteFile != null, Starter = Starter ?? string.Empty
            };
            // files is read in whole triples of file id, format and target, keyed by i / 3. For
            // example, RA,FMT-A,a,RB,FMT-B,b gives parameter keys 0 and 1.
            for (int i = 0; i < files.Length; i += 3)
            {
                // sequential selects numbered files and otherwise overwrite. A non-null backupName
                // turns on receive-data backup under that name.
                receive.Parameters.Add(i / 3, new ReceiveDocumentParameters
                {
                    File = files[i], FormatType = files[i + 1], DocumentType = "ORDERS", ReceiveDataFileName = files[i + 2],
                    MakeReceiveFileMode = sequential ? Common.MakeReceiveFileMode.SequentialNumberGiving : Common.MakeReceiveFileMode.SaveOverWrite,
                    IsDeleteDuplicated = deleteDuplicated, ReceiveInformationFileName = informationFile ?? string.Empty,
                    IsReceiveDataBackup = backupName != null, BackupFileNameType = Common.BackupFileNameType.TypeA,
                    BackupFileName = backupName ?? string.Empty, SaveFolderName = string.Empty, Extension = string.Empty
                });
            }
            receive.Execute();
            // Kept for PrintVerbose(..., true), which prints this receive; each later ReceiveFiles
            // call replaces it.
            lastReceive = receive;
            return (int)receive.ReturnCode;
        }

        /// <summary>ReceiveFiles の最後の受信。</summary>
        private Receive lastReceive;

        /// <summary>Program.SubMain が組むとおりに Engine で送ります（排他ファイル、通信スレッド、終了イベント）。</summary>
        public int SendThroughEngine(string url, string dataFile)
        {
            // Fixed log identity for user MAKER, with a literal RelationID rather than the current
            // time.
            Logging log = new Logging { ProtcolOrFunction = "JXC", User = "MAKER", RelationID = "2024/01/01 00:00:00.000-MAKER-JXC" };
            Send send = new Send(log)
            {
                User = "MAKER", File = "S1", HttpParameters = http(url, "SHOP", "MAKER"), DataFileName = dataFile, FormatType = "SJIS", DocumentType = "ORDERS"
            };
            // The engine wraps the send with NotWait exclusive control, duplicate exit codes off,
            // and a VerboseControl at its initial value.
            Engine engine = new Engine(log)
            {
                Starter = string.Empty, ExclusiveControl = Common.ExclusiveControl.NotWait, SucceedingLog = log,
                Verbose = new Privano.Neo.JxClient.Components.CI.VerboseControl(Privano.Neo.JxClient.Components.CI.VerboseCandidates.InitialValue, log, send),
                IsDuplicateExitCode = Common.IsDuplicateExitCode.Off, JxMethodInstance = send, MutexProcessName = "TEST"
            };
            // The send's SucceedingLog is set to the same log the engine writes to.
            send.SucceedingLog = log;
            engine.Execute();
            // Adds 100 when ~JxProcessExclusion is still in the root after Execute. A result of 0
            // therefore means the engine returned 0 and removed that file, while 100 would mean
            // success with the file left behind.
            return (int)engine.ReturnCode + (File.Exists(Path.Combine(Common.GetNeoRoot(), "~JxProcessExclusion")) ? 100 : 0);
        }

        /// <summary>-Verbose（Program.SubMain が転送の後に VerboseControl.Print で出すもの）：標準出力に書かれた文。</summary>
        public string PrintVerbose(Privano.Neo.JxClient.Components.CI.VerboseCandidates verbose, bool ofLastReceive = false)
        {
            Logging log = new Logging { ProtcolOrFunction = "JXC", User = "MAKER", RelationID = "2024/01/01 00:00:00.000-MAKER-JXC" };
            // Console.Out is swapped for a StringWriter and restored in finally, so Print's output
            // is captured even if Print throws, and later writes go to the real console.
            TextWriter console = Console.Out;
            StringWriter output = new StringWriter();
            Console.SetOut(output);
            // With ofLastReceive false, no JX method is passed, which is enough for the Operation
            // log output.
            try { new Privano.Neo.JxClient.Components.CI.VerboseControl(verbose, log, ofLastReceive ? lastReceive : null).Print(); }
            finally { Console.SetOut(console); }
            return output.ToString();
        }

        private static XElement[] elements(params string[] nameValues)
        {
            // Pairs each name with the following value, so ("A","1","B","2") yields <A>1</A> and
            // <B>2</B>. A trailing name without a value is dropped by the integer division.
            return Enumerable.Range(0, nameValues.Length / 2).Select(i => new XElement(nameValues[2 * i], nameValues[2 * i + 1])).ToArray();
        }

        /// <summary>
        /// 利用者 MAKER の設定ファイル Settings\JX\MAKER.xml（Settings.ReadUserData / ReadUserFileData が読む形）：自分は SHOP、
        /// 送信 S1（送信データファイル sendData）、受信 R1（受信データファイル receiveData、受信情報ファイル information）。
        /// </summary>
        public void MakeUser(string url, string sendData, string receiveData, string information)
        {
            // Writes under Settings\JX of the sandbox root; CreateDirectory does nothing when the
            // folder already exists.
            string folder = Path.Combine(Common.GetNeoRoot(), "Settings", "JX");
            Directory.CreateDirectory(folder);
            // Writes every element the readers need, with retries at 0 and basic auth, proxy and
            // SSL off. S1 sends SJIS ORDERS from sendData, and R1 receives with
            // SequentialNumberGiving into receiveData and writes information.
            new XDocument(new XElement("Config", new XElement("Version", "1.0"),
                new XElement("UserType", new XElement("Protcol", "JXC"), new XElement("User", "MAKER"),
                    new XElement("JXClientType",
                        elements("HostURL", url, "UserURI", "urn:MAKER", "UserSpecification", "MAKER", "SelfURI", "urn:SHOP", "SelfSpecification", "SHOP",
                            "NoFileRetryInterval", "0", "NoFileRetryCount", "0", "ErrorRetryInterval", "0", "ErrorRetryCount", "0",
                            "IsCheckCertificateRevocationList", "false", "IsCompareCommonName", "false"),
                        new XElement("HttpBasicCertificationType", elements("IsHttpBasicCertification", "false", "HttpUser", "", "HttpPassword", "")),
                        new XElement("ProxyType", elements("ProxyMode", "None", "ProxyServer", "", "ProxyUser", "", "ProxyPassword", "")),
                        new XElement("SSLCertificationType", elements("IsSSLCertification", "false", "ClientCertificateType", "",
                            "SSLCertificationFileName", "", "SSLCertificationPassword", ""))),
                    new XElement("Comment", "")),
                new XElement("FileType",
                    new XElement("JXCFileTypeSend", elements("File", "S1", "SendOrReceive", "Send", "FormatType", "SJIS", "DocumentType", "ORDERS",
                        "DataFileName", sendData, "CompressType", "", "IsRetryConnectionError", "false", "IsDeleteSendFile", "false", "Comment", ""),
                        new XElement("BackupType", new XElement("IsDataBackup", "false"))),
                    new XElement("JXCFileTypeReceive", elements("File", "R1", "SendOrReceive", "Receive", "FormatType", "SJIS", "DocumentType", "ORDERS",
                        "DataFileName", receiveData, "ReceiveInformationFileName", information, "ReceiveCount", "10", "IsConnectionErrorRetry", "false",
                        "IsDeleteDuplicated", "false", "IsPreprocessing", "false", "MakeReceiveFileMode", "SequentialNumberGiving", "Comment", ""),
                        new XElement("NoReceiveFileType", elements("IsRetry", "false", "IsNoReceiveFile", "false", "IsMakeZeroByteFile", "false", "ZeroByteFileName", "")),
                        new XElement("BackupType", new XElement("IsDataBackup", "false"))))))
                .Save(Path.Combine(folder, "MAKER.xml"));
        }

        /// <summary>
        /// Program.SubMain の手順をライセンスの関門の後ろから：Parameters.Get（利用者の設定ファイルは Settings.ReadFileEx が
        /// ライセンスの検査の後ろでするとおり、スキーマの検査と ReadUserData / ReadUserFileData で読みます）、Engine.Execute。
        /// 戻りコード|操作ログの ID（起動パラメータの誤りのとき）。
        /// </summary>
        public string RunFromSettings(params string[] args)
        {
            // parse, validateSendOrReceive, the set methods and the readers are non-public
            // instance methods, so call finds each one by name and invokes it through reflection.
            const BindingFlags hidden = BindingFlags.Instance | BindingFlags.NonPublic;
            Func<object, string, object[], object> call = (o, name, a) => o.GetType().GetMethod(name, hidden).Invoke(o, a);
            Logging log = new Logging { ProtcolOrFunction = "JXC", User = "MAKER", RelationID = "2024/01/01 00:00:00.000-MAKER-JXC" };
            Parameters parameters = new Parameters { LogInstance = log };
            // A parse that does not succeed, or a failed direction check, returns "3|" followed by
            // the OperationID the log recorded.
            if ((Parameters.ParseResult)call(parameters, "parse", new object[] { args }) != Parameters.ParseResult.Success
                || !(bool)call(parameters, "validateSendOrReceive", null))
                return "3|" + log.OperationID;
            // Reads the private parseResult dictionary to get the option values that parse stored.
            // These are keyed by name without the dash, for example "User" for -User MAKER.
            var options = (System.Collections.Generic.Dictionary<string, string>)typeof(Parameters).GetField("parseResult", hidden).GetValue(parameters);
            string user = options["User"], file = options["File"], sendOrReceive = options["SendOrReceive"];
            // This is the same file that MakeUser writes for user MAKER.
            string path = Path.Combine(Common.GetNeoRoot(), "Settings", "JX", user + ".xml");
            var settings = new Privano.Neo.Settings();
            DataSet users = Privano.Neo.Settings.CreateUserList(), files = Privano.Neo.Settings.CreateFileList();
            ErrorList errors = new ErrorList();
            // Checks the schema first, then reads the user-level data, then the entry for this
            // file id and direction. The first failure returns "settings|" with the first error
            // message in the list.
            if (!settings.CheckXmlSchema(user, ref errors) || !(bool)call(settings, "ReadUserData", new object[] { path, users, errors })
                || !(bool)call(settings, "ReadUserFileData", new object[] { path, file, files, errors, sendOrReceive }))
                return "settings|" + errors[0].ErrorMessage;
            // "Send" uses setSendProperties. Any other direction, such as "Receive" here, goes
            // through setContinuousReceiveProperties with the direction text.
            if (!(bool)(sendOrReceive == "Send" ? call(parameters, "setSendProperties", new object[] { user, file, users, files })
                : call(parameters, "setContinuousReceiveProperties", new object[] { user, file, users, files, sendOrReceive })))
                return "3|" + log.OperationID;

            // The engine is built from what the parameters produced. The mutex name comes from the
            // LicenseKey setting, which is empty in this sandbox.
            Engine engine = new Engine(log)
            {
                Starter = parameters.Starter, ExclusiveControl = parameters.ExclusiveControl, SucceedingLog = log,
                Verbose = new Privano.Neo.JxClient.Components.CI.VerboseControl(parameters.Verbose, log, parameters.JxMethodInstance),
                IsDuplicateExitCode = parameters.IsDuplicateExitCode, JxMethodInstance = parameters.JxMethodInstance,
                MutexProcessName = parameters.getSystemSettings("LicenseKey")
            };
            parameters.JxMethodInstance.SucceedingLog = log;
            engine.Execute();
            // A success therefore reads "0|".
            return (int)engine.ReturnCode + "|";
        }

        /// <summary>起動パラメータの解析結果と、そのときの文。</summary>
        public string ParseOptions(params string[] args)
        {
            Parameters parameters = new Parameters();
            parameters.LogInstance = new Logging();
            // Get is the public parse path. The result's enum name and the message are joined with
            // '|', giving for example "Help|" followed by the help text, or "Fail|" followed by
            // the message.
            Parameters.ParseResult result = parameters.Get(args);
            return result + "|" + parameters.Message;
        }

    }

    public class NeoJxClientTests
    {
        private const string OK = "0";

        [Fact]
        public void SendPutsTheFileOnTheServerBacksItUpAndDeletesIt()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                string data = box.PathOf("order.txt");
                File.WriteAllText(data, "ORDER 1\r\n");
                // Sends order.txt from SHOP to MAKER with backup to order.bak and deletion after
                // the send both on.
                int code = box.Jobs.SendFile(server.Url, "SHOP", "MAKER", data, "SJIS", "", true, box.PathOf("order.bak"), true);

                Assert.Equal(0, code);
                // Exactly one document must be in MAKER's box. Its Data is base64, so it is
                // decoded before comparing the text.
                JxDocument put = Assert.Single(server.Box("MAKER"));
                Assert.Equal("SHOP", put.SenderId);
                Assert.Equal("SJIS", put.FormatType);
                Assert.Equal("ORDER 1\r\n", Encoding.ASCII.GetString(Convert.FromBase64String(put.Data)));
                Assert.Equal("ORDER 1\r\n", File.ReadAllText(box.PathOf("order.bak")));
                Assert.False(File.Exists(data));
            }
        }

        [Fact]
        public void ReceiveSavesEachDocumentSequentiallyOrOverwritesAndConfirmsIt()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                // Three documents from MAKER wait in SHOP's box before any receive, so one receive
                // takes them together in the order they were put.
                foreach (string n in new[] { "A", "B", "C" })
                {
                    File.WriteAllText(box.PathOf("s.txt"), n);
                    Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false));
                }
                // The "in" folder does not exist yet, so the receive itself has to create it for
                // the reads below to succeed.
                string target = Path.Combine(box.Root, "in", "recv.txt");
                File.WriteAllText(box.PathOf("s.txt"), "D");
                Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false));

                // 追番：1 通目は名前どおり、以後 .001 .002 ...
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, true, false,
                    box.PathOf("info.csv"), null, null, null, "R1", "SJIS", target));
                // Four documents in one sequential receive: the first keeps the given name, and
                // the others get .001, .002 and .003 in order.
                Assert.Equal("A", File.ReadAllText(target));
                Assert.Equal("B", File.ReadAllText(target + ".001"));
                Assert.Equal("C", File.ReadAllText(target + ".002"));
                Assert.Equal("D", File.ReadAllText(target + ".003"));
                // An empty box afterwards shows that every received document was removed from the
                // server.
                Assert.Empty(server.Box("SHOP"));

                // 受信情報ファイル（CSV）：文書ごとに一行、4 列目（SendOrReceive）は設定で出さない
                string[] lines = File.ReadAllLines(box.PathOf("info.csv"));
                // Four documents give four lines.
                Assert.Equal(4, lines.Length);
                string[] first = lines[0].Split(',');
                // Each line has 13 comma-separated columns; the quoted values in these columns
                // contain no commas here.
                Assert.Equal(13, first.Length);
                // The columns begin with the quoted target path, the partner, the file id and the
                // format type.
                Assert.Equal("\"" + target + "\"", first[0]);
                Assert.Equal("\"MAKER\"", first[1]);
                Assert.Equal("\"R1\"", first[2]);
                Assert.Equal("\"SJIS\"", first[3]);

                // 上書き：同じ名前に最後の文書
                foreach (string n in new[] { "E", "F" })
                {
                    File.WriteAllText(box.PathOf("s.txt"), n);
                    box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false);
                }
                // Overwrite mode without an information file, but with receive backup to recv.bak.
                string over = Path.Combine(box.Root, "in", "over.txt");
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, false, false,
                    null, null, box.PathOf("recv.bak"), null, "R1", "SJIS", over));
                // Only the last document, F, remains at the target, and no numbered file is made.
                Assert.Equal("F", File.ReadAllText(over));
                Assert.False(File.Exists(over + ".001"));
                // 受信データのバックアップ
                Assert.Equal("F", File.ReadAllText(box.PathOf("recv.bak")));
            }
        }

        [Fact]
        public void TheInformationLineOfAJapaneseNamedFileIsWrittenInShiftJis()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                File.WriteAllText(box.PathOf("s.txt"), "A");
                Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false));
                // A target with a non-ASCII file name, so the information line's encoding matters.
                string target = Path.Combine(box.Root, "in", "受注.txt");
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, false, false,
                    box.PathOf("info.csv"), null, null, null, "R1", "SJIS", target));
                // the file declared Shift_JIS for the receive information (Receive.receiveInformationFileEncoding)
                string line = File.ReadAllLines(box.PathOf("info.csv"), Encoding.GetEncoding("Shift_JIS")).Single();
                // Reading the file back as Shift_JIS must give exactly the path written, so a file
                // written in any other encoding would fail this comparison.
                Assert.Equal("\"" + target + "\"", line.Split(',')[0]);
                // a continuous receive's -Verbose Receive shows its information file as written
                Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false));
                // A NewContinuousReceive that writes box.csv as its receive information file.
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.NewContinuousReceive, false, false,
                    null, box.PathOf("box.csv"), null, null, "R1", "SJIS", target));
                // Passing true hands this last receive to VerboseControl, whose Receive output
                // must contain the quoted target path.
                Assert.Contains("\"" + target + "\"", box.Jobs.PrintVerbose(Privano.Neo.JxClient.Components.CI.VerboseCandidates.Receive, true));
            }
        }

        [Fact]
        public void TheEngineRunsTheSendOnItsThreadAndClearsTheExclusionFile()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                File.WriteAllText(box.PathOf("order.txt"), "BY ENGINE");
                // 0 requires both the engine's return code of 0 and the removal of
                // ~JxProcessExclusion.
                Assert.Equal(0, box.Jobs.SendThroughEngine(server.Url, box.PathOf("order.txt")));
                Assert.Equal("BY ENGINE", Encoding.ASCII.GetString(Convert.FromBase64String(Assert.Single(server.Box("MAKER")).Data)));
            }
        }

        // -Verbose Operation：操作ログを XML で標準出力へ。
        [Fact]
        public void VerboseOperationPrintsTheOperationLogAsXml()
        {
            // No server is started: printing the operation log needs no connection.
            using (var box = new JxSandbox())
                Assert.Contains("<OperationLog", box.Jobs.PrintVerbose(Privano.Neo.JxClient.Components.CI.VerboseCandidates.Operation));
        }

        [Fact]
        public void ReceiveWithNothingOnTheServerMakesTheZeroByteFile()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                string zero = Path.Combine(box.Root, "in", "none.txt");
                string target = Path.Combine(box.Root, "in", "recv.txt");
                // With SHOP's box empty and a zero-byte file name given, the receive still returns
                // 0, creates the empty file and writes no data file.
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, false, false,
                    null, null, null, zero, "R1", "SJIS", target));
                Assert.True(File.Exists(zero));
                Assert.Equal(0, new FileInfo(zero).Length);
                Assert.False(File.Exists(target));
            }
        }

        [Fact]
        public void ReceivedZipDataIsUnzipped()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                string zip = box.PathOf("data.zip");
                // Creates data.zip with one entry, order.txt. The writer and the archive are
                // disposed before the send, so the file on disk is complete.
                using (ZipArchive archive = ZipFile.Open(zip, ZipArchiveMode.Create))
                using (StreamWriter writer = new StreamWriter(archive.CreateEntry("order.txt").Open()))
                    writer.Write("ZIPPED ORDER");
                // The compress type application/zip marks the document as zipped.
                Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", zip, "SJIS", "application/zip", false, null, false));

                string target = Path.Combine(box.Root, "in", "recv.txt");
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, false, false,
                    null, null, null, null, "R1", "SJIS", target));
                // The target holds the entry's text, not the archive.
                Assert.Equal("ZIPPED ORDER", File.ReadAllText(target));
            }
        }

        [Fact]
        public void ADocumentWhoseMessageIdWasReceivedIsSkippedButConfirmed()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                // Two documents with the same MessageId are put straight onto the server, with no
                // client send.
                foreach (string n in new[] { "FIRST", "AGAIN" })
                    server.Put(new JxDocument { MessageId = "20240101000000000@urn:MAKER", SenderId = "MAKER", ReceiverId = "SHOP",
                        FormatType = "SJIS", DocumentType = "ORDERS", CompressType = "", Data = Convert.ToBase64String(Encoding.ASCII.GetBytes(n)) });
                string target = Path.Combine(box.Root, "in", "recv.txt");
                // Sequential naming and duplicate deletion are both on. The return code is not
                // checked here, only the effects below.
                box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, true, true,
                    null, null, null, null, "R1", "SJIS", target);

                // Only the first document is saved. The second is not written as .001, yet both
                // are gone from SHOP's box.
                Assert.Equal("FIRST", File.ReadAllText(target));
                Assert.False(File.Exists(target + ".001"));
                Assert.Empty(server.Box("SHOP"));
                // The received MessageId is recorded in JxMessageIds in the sandbox root, read
                // back as Shift_JIS.
                Assert.Contains("20240101000000000@urn:MAKER", File.ReadAllText(box.PathOf("JxMessageIds"), Encoding.GetEncoding("Shift_JIS")));
            }
        }

        [Fact]
        public void BoxReceiveSortsDocumentsByTypeAndWritesTheBoxInformationFile()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                File.WriteAllText(box.PathOf("a.txt"), "AAA");
                // Two documents with different format types, FMT-A and FMT-B, so the box receive
                // must route each by type.
                box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("a.txt"), "FMT-A", "", false, null, false);
                File.WriteAllText(box.PathOf("b.txt"), "BBB");
                box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("b.txt"), "FMT-B", "", false, null, false);

                string a = Path.Combine(box.Root, "in", "a.dat"), b = Path.Combine(box.Root, "in", "b.dat");
                // Set on the proxy, so it stays in force for this sandbox's later ReceiveFiles
                // calls.
                box.Jobs.Starter = "afp";
                // One BoxReceive with two triples: RA takes FMT-A into a, and RB takes FMT-B into
                // b.
                Assert.Equal(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.BoxReceive, false, false,
                    null, box.PathOf("box.csv"), null, null, "RA", "FMT-A", a, "RB", "FMT-B", b));
                Assert.Equal("AAA", File.ReadAllText(a));
                Assert.Equal("BBB", File.ReadAllText(b));
                string[] lines = File.ReadAllLines(box.PathOf("box.csv"));
                // The third column of each box.csv line is the file id, in the order RA then RB.
                Assert.Equal(new[] { "\"RA\"", "\"RB\"" }, lines.Select(l => l.Split(',')[2]).ToArray());
                // NeoAfp から起動されたとき：利用者ごとの受信情報ファイル（Data\JX\ReceiveInformation\<利用者>.xml）
                string information = File.ReadAllText(Path.Combine(box.Root, "Data", "JX", "ReceiveInformation", "MAKER.xml"));
                Assert.Contains("RA", information);
                Assert.Contains("FMT-B", information);
            }
        }

        [Fact]
        public void ADocumentOfAnUnrequestedTypeIsNeitherSavedNorConfirmed()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                File.WriteAllText(box.PathOf("x.txt"), "XXX");
                box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("x.txt"), "FMT-X", "", false, null, false);
                string target = Path.Combine(box.Root, "in", "recv.txt");
                // Requesting FMT-A while only an FMT-X document waits gives a nonzero code, saves
                // nothing and leaves the document on the server.
                Assert.NotEqual(0, box.Jobs.ReceiveFiles(server.Url, "SHOP", "MAKER", Common.SendOrReceive.Receive, false, false,
                    null, null, null, null, "R1", "FMT-A", target));
                Assert.False(File.Exists(target));
                Assert.Single(server.Box("SHOP"));
            }
        }

        [Fact]
        public void ARefusedConnectionIsRetriedOnlyWhenTheSettingSaysSo()
        {
            using (var box = new JxSandbox())
            {
                // A free port with nothing listening, so the connection is refused.
                int port = JxServer.FreePort();
                string url = string.Format("http://127.0.0.1:{0}/jx/", port);
                File.WriteAllText(box.PathOf("s.txt"), "RETRIED");

                // With retry off, the refused connection fails the send at once.
                Assert.NotEqual(0, box.Jobs.SendFile(url, "SHOP", "MAKER", box.PathOf("s.txt"), "SJIS", "", false, null, false));

                JxServer late = null;
                // Another thread starts the server on that port after Thread.Sleep(1500), while
                // the retrying send below is still in progress.
                var starter = new Thread(() => { Thread.Sleep(1500); late = new JxServer(port); });
                starter.Start();
                try
                {
                    // Retry on with count 5 and interval 1000, so the send keeps trying until the
                    // late server answers.
                    Assert.Equal(0, box.Jobs.SendFile(url, "SHOP", "MAKER", box.PathOf("s.txt"), "SJIS", "", false, null, false, true, 5, 1000));
                    // Joining before reading late guarantees the thread has finished and assigned
                    // the server.
                    starter.Join();
                    Assert.Equal("RETRIED", Encoding.ASCII.GetString(Convert.FromBase64String(Assert.Single(late.Box("MAKER")).Data)));
                }
                finally
                {
                    // Joined again so that a failed assertion still waits for the thread before
                    // the server it made is disposed.
                    starter.Join();
                    if (late != null) late.Dispose();
                }
            }
        }

        // 利用者の設定から（Program.SubMain の手順、関門の後ろ）：パスで示した送信データファイル（設定のもの、-SendDataFileName のもの）を
        // 送り、-ReceiveDataFileName のパスに受け、受信情報ファイルには文書ごとに一行。
        [Fact]
        public void TheUsersSettingsSendFromAPathAndReceiveOneInformationLineADocument()
        {
            using (var server = new JxServer())
            using (var box = new JxSandbox())
            {
                string order = box.PathOf("order.txt"), other = Path.Combine(box.Root, "out", "other.txt");
                string received = Path.Combine(box.Root, "in", "recv.txt"), information = Path.Combine(box.Root, "in", "info.csv");
                Directory.CreateDirectory(Path.GetDirectoryName(other));
                File.WriteAllText(order, "ORDER 1");
                File.WriteAllText(other, "ORDER 2");
                // MAKER's settings name order.txt as the send data file, r1.txt as the receive
                // data file and info.csv as the information file.
                box.Jobs.MakeUser(server.Url, order, box.PathOf("r1.txt"), information);
                // The first run sends the file named in the settings, and the second sends the
                // file given by -SendDataFileName instead.
                Assert.Equal("0|", box.Jobs.RunFromSettings("-User", "MAKER", "-File", "S1", "-SendOrReceive", "Send"));
                Assert.Equal("0|", box.Jobs.RunFromSettings("-User", "MAKER", "-File", "S1", "-SendOrReceive", "Send", "-SendDataFileName", other));
                // The box keeps both documents in send order: the settings' file first, then the
                // override.
                Assert.Equal(new[] { "ORDER 1", "ORDER 2" }, server.Box("MAKER").Select(d => Encoding.ASCII.GetString(Convert.FromBase64String(d.Data))).ToArray());

                foreach (string n in new[] { "A", "B" })
                {
                    File.WriteAllText(box.PathOf("s.txt"), n);
                    Assert.Equal(0, box.Jobs.SendFile(server.Url, "MAKER", "SHOP", box.PathOf("s.txt"), "SJIS", "", false, null, false));
                }
                // -ReceiveDataFileName replaces r1.txt, and R1's SequentialNumberGiving puts A at
                // that path and B at .001.
                Assert.Equal("0|", box.Jobs.RunFromSettings("-User", "MAKER", "-File", "R1", "-SendOrReceive", "Receive", "-ReceiveDataFileName", received));
                Assert.Equal("A", File.ReadAllText(received));
                Assert.Equal("B", File.ReadAllText(received + ".001"));
                // One information line for each of the two documents.
                Assert.Equal(2, File.ReadAllLines(information).Length);
            }
        }

        [Fact]
        public void HelpAndABadOptionAreAnsweredBehindTheLicenceGate()
        {
            using (var box = new JxSandbox())
            {
                // 起動はライセンス検査の後ろ：鍵が無いので終了コード 8
                var start = new System.Diagnostics.ProcessStartInfo("mono", "NeoJxClient.exe -Help")
                { WorkingDirectory = box.Root, UseShellExecute = false, RedirectStandardOutput = true };
                start.EnvironmentVariables["MONO_IOMAP"] = "all";
                using (var run = System.Diagnostics.Process.Start(start))
                {
                    // Output is read to the end before waiting, so a full pipe cannot block the
                    // child.
                    run.StandardOutput.ReadToEnd();
                    run.WaitForExit();
                    Assert.Equal(8, run.ExitCode);
                }
                // ParseOptions calls Parameters.Get directly and bypasses the licence check, so
                // the help text is reachable; it lists the -SendOrReceive option.
                string help = box.Jobs.ParseOptions("-Help");
                Assert.StartsWith("Help|", help);
                Assert.Contains("-SendOrReceive", help);
                // An unknown option parses as Fail.
                Assert.StartsWith("Fail|", box.Jobs.ParseOptions("-Nonsense", "x"));
            }
        }
    }
}
