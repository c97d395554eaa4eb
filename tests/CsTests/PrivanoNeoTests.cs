/*
 * Tests the core library with each test in its own sandbox. It covers licence settings written to
 * and read from System.settings, the daily operation, execute and debug logs, and the licence
 * gate. It also covers the schema check of a JX user file, XSD validation of a settings file, and
 * the DataAccess read, check and timestamp calls. NeoSandbox builds a temp root holding the dlls
 * and a System.settings with Warn log level and empty licence values, creates an AppDomain on it
 * and makes a NeoJobs there. The test class calls NeoJobs through that proxy and reads the
 * resulting files from outside. Disposing the sandbox unloads the domain, then deletes the folder.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using System.Xml.Schema;
using Privano.Neo;
using Privano.Neo.Base.DataAccesses;
using Xunit;

namespace CsTests
{
    // The Neo core takes its root (System.settings, Log\, Settings\) from the folder of Privano.Neo.dll,
    // so each test runs the core in its own AppDomain whose base is a fresh temp folder.
    public sealed class NeoSandbox : IDisposable
    {
        /// <summary>
        /// The temp folder that the sandbox domain uses as its Neo root; tests read files in it
        /// directly.
        /// </summary>
        public readonly string Root;
        private readonly AppDomain _domain;
        public readonly NeoJobs Jobs;

        /// <summary>
        /// debugLog sets IsOutPutDebugLog; the log test turns it on to get a Log\Debug file.
        /// </summary>
        public NeoSandbox(bool debugLog = false)
        {
            Root = Path.Combine(Path.GetTempPath(), "neo-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Root);
            foreach (string f in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll"))
                File.Copy(f, Path.Combine(Root, Path.GetFileName(f)));
            // At Warn level, Info operation records are dropped. The empty SerialNo and LicenseKey
            // make the licence gate refuse. LogStoragePeriod 30 and NeoName are read back by the
            // licence-settings test to show they survive Encrypt's write.
            File.WriteAllText(Path.Combine(Root, "System.settings"),
                "<?xml version=\"1.0\" encoding=\"utf-8\"?>\n<settings>\n" +
                "  <setting name=\"NeoName\">NEO</setting>\n" +
                "  <setting name=\"LogStoragePeriod\">30</setting>\n" +
                "  <setting name=\"OutputOperationLogFolder\">Log\\Operation</setting>\n" +
                "  <setting name=\"OutputExecuteLogFolder\">Log\\Execute</setting>\n" +
                "  <setting name=\"OutputOperationLogLevel\">Warn</setting>\n" +
                "  <setting name=\"IsOutputOperationLogToEventLog\">false</setting>\n" +
                "  <setting name=\"IsOutputExecuteLogToEventLog\">false</setting>\n" +
                "  <setting name=\"IsOutPutDebugLog\">" + (debugLog ? "true" : "false") + "</setting>\n" +
                "  <setting name=\"SerialNo\"></setting>\n  <setting name=\"LicenseKey\"></setting>\n" +
                "  <setting name=\"InstallDate\">2020/01/01</setting>\n</settings>\n");
            _domain = AppDomain.CreateDomain("neo", null, new AppDomainSetup { ApplicationBase = Root });
            // Jobs is a proxy: each call on it runs NeoJobs code inside the sandbox domain, with
            // Root as its base.
            Jobs = (NeoJobs)_domain.CreateInstanceAndUnwrap(typeof(NeoJobs).Assembly.FullName, typeof(NeoJobs).FullName);
        }

        public void Dispose()
        {
            // The domain is unloaded before the delete so that its loaded copies of the dlls are
            // released. An IOException that remains leaves the folder in place.
            AppDomain.Unload(_domain);
            try { Directory.Delete(Root, true); } catch (IOException) { }
        }
    }

    // Runs inside the sandbox domain.
    public class NeoJobs : MarshalByRefObject
    {
        /// <summary>
        /// One Encrypt writes the four licence values into System.settings, and a second one reads
        /// them back. LogStoragePeriod is read through Common to show that the other settings in
        /// the file remain.
        /// </summary>
        public string WriteAndReadLicenceSettings()
        {
            var enc = new Encrypt { SerialNo = "TC012345", LicenseKey = "ABCD", InstallDate = "2024/05/01", LicenseRenewalDate = "" };
            if (!enc.WriteSettingInformation()) return "write failed";
            var back = new Encrypt();
            back.ReadSettingInformation();
            return string.Join("|", back.SerialNo, back.LicenseKey, back.InstallDate, Common.GetSystemSettings("LogStoragePeriod"));
        }

        public string[] AppendOperationLogs()
        {
            // One Logging object is reused: its IDs and status are set before each append. The
            // Failed record is kept, the INFO record falls below Warn, and the execute record goes
            // to Log\Execute. Both files are named with today's date as yyyyMMdd.xml.
            var log = new Logging();
            log.OperationID = "10201915";
            log.OperationStatus = Logging.OperationStatusType.Failed;
            log.OperationAppend("user1.xml");
            log.OperationID = "10201002";
            log.OperationStatus = Logging.OperationStatusType.INFO;  // under the Warn level: skipped
            log.OperationAppend("user2");
            log.ExecuteID = "20101760";
            log.ExecuteMessageID = "20101760";
            log.ExecuteStatus = Logging.ExecuteStatusType.Success;
            log.ExecuteAppend("host");
            string name = DateTime.Now.ToString("yyyyMMdd") + ".xml";
            Logging.Debug("debug-line");
            // Exactly one debug file is expected. Otherwise the count is returned, so the
            // assertion shows how many files there were.
            string[] debug = Directory.GetFiles(Path.Combine(Common.GetNeoRoot(), "Log", "Debug"));
            return new[] {
                File.ReadAllText(Path.Combine(Common.GetNeoRoot(), "Log", "Operation", name)),
                File.ReadAllText(Path.Combine(Common.GetNeoRoot(), "Log", "Execute", name)),
                debug.Length == 1 ? File.ReadAllText(debug[0]) : debug.Length + " debug files" };
        }

        /// <summary>
        /// The file name is set on the logger and also passed to OperationAppend. The test gives a
        /// name with an ampersand and parses the day's file with XDocument, which throws if the
        /// character was written without escaping.
        /// </summary>
        public string AppendOperationLogOfFile(string file)
        {
            var log = new Logging();
            log.FileName = file;
            log.OperationID = "10201915";
            log.OperationStatus = Logging.OperationStatusType.Failed;
            log.OperationAppend(file);
            return File.ReadAllText(Path.Combine(Common.GetNeoRoot(), "Log", "Operation", DateTime.Now.ToString("yyyyMMdd") + ".xml"));
        }

        /// <summary>
        /// Sets the key and serial through Common's SetSetting, then asks License whether the JXC
        /// function is active. The id and message come back through the out parameters.
        /// </summary>
        public string LicenceAnswer(string key, string serial)
        {
            Common.GetInstance().SetSetting(new System.Collections.Generic.Dictionary<string, string> { { "LicenseKey", key }, { "SerialNo", serial } });
            string id, message;
            bool ok = new License().IsActivateFunctionCheck(License.FunctionMode.JXC, out id, out message);
            return ok + "|" + id + "|" + message;
        }

        // An expired key is built here with the product's own Encrypt only to check that it is refused.
        public string ExpiredKeyControl()
        {
            byte[] record = new byte[15];
            record[0] = (byte)'C'; record[1] = (byte)'1';
            record[2] = record[3] = record[4] = record[5] = 0xFF;
            record[6] = 20; record[7] = 20; record[8] = 1; record[9] = 31;   // 2020/01/31
            record[10] = 0x40;
            string key;
            // The 15-byte record is encrypted with the serial into a key. GetControlInfo reads
            // that key back with the same serial, and the test expects the read to succeed with
            // mode TermOver.
            new Encrypt().EncryptString(record, "TC012345", out key);
            License.FunctionControl mode;
            bool done = new License().GetControlInfo(key, "TC012345", out mode);
            return done + "|" + mode;
        }

        /// <summary>
        /// Writes empty user and file lists. The test expects False and a single error reported as
        /// Position:ErrorCode, License:10201914, since the sandbox has no licence.
        /// </summary>
        public string WriteJxUserWithoutLicence()
        {
            DataSet users = Settings.CreateUserList();
            DataSet files = Settings.CreateFileList();
            ErrorList errors = new ErrorList();
            bool written = new Settings().WriteUser(users, files, ref errors);
            return written + "|" + string.Join(",", errors.Select(e => e.Position + ":" + e.ErrorCode));
        }

        /// <summary>
        /// Saves the content as Settings\JX\Partner.xml, then runs the schema check and ReadUser
        /// with separate ErrorLists. Schema results fill the first two entries and the read result
        /// the third.
        /// </summary>
        public string[] JxUserFileCheckedAndReadBehindTheLicence(string content)
        {
            string dir = Path.Combine(Common.GetNeoRoot(), "Settings", "JX");
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "Partner.xml"), content);
            var settings = new Settings();
            var errors = new ErrorList();
            bool schemaOk = settings.CheckXmlSchema("Partner", ref errors);
            var readErrors = new ErrorList();
            bool read = settings.ReadUser("Partner", Settings.CreateUserList(), Settings.CreateFileList(), ref readErrors);
            return new[] { schemaOk.ToString(), errors.Count.ToString(), read + "|" + string.Join(",", readErrors.Select(e => e.ErrorCode)) };
        }

        /// <summary>
        /// A schema for a Config element holding a string Version followed by an int Interval, in
        /// that order; both the XsdAccess and the DataAccess jobs validate against it.
        /// </summary>
        private const string Xsd =
            "<xs:schema xmlns:xs=\"http://www.w3.org/2001/XMLSchema\"><xs:element name=\"Config\"><xs:complexType><xs:sequence>" +
            "<xs:element name=\"Version\" type=\"xs:string\"/><xs:element name=\"Interval\" type=\"xs:int\"/>" +
            "</xs:sequence></xs:complexType></xs:element></xs:schema>";

        /// <summary>
        /// Validates Settings\Sample.xml with XsdAccess under the name Sample; each error callback
        /// appends the numeric invalidation type and the file name. Example: Interval "five" is not
        /// an int, so the test expects Schema and one "Sample.xml" report; unclosed XML gives
        /// Structure instead.
        /// </summary>
        public string[] ValidateSettingsXml(string content)
        {
            string dir = Path.Combine(Common.GetNeoRoot(), "Settings");
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "Sample.xml"), content);
            var set = new XmlSchemaSet();
            set.Add(null, System.Xml.XmlReader.Create(new StringReader(Xsd)));
            string reported = string.Empty;
            var access = new XsdAccess(set, (type, line, pos, element, directory, file, message) => reported += (int)type + ":" + file + ";", "Sample");
            access.Validate();
            return new[] { ((int)access.InvalidationType).ToString(), reported, access.Exist().ToString() };
        }

        public string ReadAndCheckWithDataAccess(string content)
        {
            string path = Path.Combine(Common.GetNeoRoot(), "Data.xml");
            File.WriteAllText(path, content);
            // A fixed write time means the later one-day move is sure to differ from the time Read
            // recorded.
            File.SetLastWriteTime(path, new DateTime(2024, 1, 1));
            var da = new DataAccess(Xsd);
            string errors = string.Empty;
            da.Check(path, (line, pos, p, message) => errors += line + ";");
            var ds = new DataSet();
            da.Read(ds, path);
            bool sameBefore = da.IsDifferentTimestamp(ds, path);
            File.SetLastWriteTime(path, new DateTime(2024, 1, 2));
            return string.Join("|", da.IsCorrectSchema(), errors, ds.Tables["FileInformation"].Rows[0]["FileName"],
                sameBefore, da.IsDifferentTimestamp(ds, path));
        }
    }

    public class PrivanoNeoTests
    {
        [Fact]
        public void LicenceSettingsAreWrittenToSystemSettingsAndReadBack()
        {
            using (var box = new NeoSandbox())
            {
                Assert.Equal("TC012345|ABCD|2024/05/01|30", box.Jobs.WriteAndReadLicenceSettings());
                Assert.Contains("<setting name=\"NeoName\">NEO</setting>", File.ReadAllText(Path.Combine(box.Root, "System.settings")));
            }
        }

        [Fact]
        public void OperationAndExecuteLogsAreWrittenToTheDailyFiles()
        {
            using (var box = new NeoSandbox(debugLog: true))
            {
                string[] logs = box.Jobs.AppendOperationLogs();
                XDocument operation = XDocument.Parse(logs[0]);
                var records = operation.Root.Elements("Log").ToList();
                Assert.Equal("OperationLog", operation.Root.Name.LocalName);
                Assert.Single(records);                                     // the Info record is below the Warn level
                Assert.Equal("10201915", (string)records[0].Element("LogID"));
                Assert.Equal("Error", (string)records[0].Element("Status"));  // Failed is the Error status
                Assert.Contains("ライセンスによりこの設定ファイルは使用できません。", logs[0]);
                XDocument execute = XDocument.Parse(logs[1]);
                Assert.Equal("Success", (string)execute.Root.Element("Log").Element("Status"));
                Assert.Contains("debug-line", logs[2]);     // IsOutPutDebugLog=true: Log\Debug beside the programs
            }
        }

        [Fact]
        public void ARecordOfAFileNamedWithAnAmpersandKeepsTheDailyLogReadable()
        {
            using (var box = new NeoSandbox())
            {
                XDocument log = XDocument.Parse(box.Jobs.AppendOperationLogOfFile("R&D"));
                Assert.Equal("R&D", (string)log.Root.Element("Log").Element("File"));
            }
        }

        [Fact]
        public void LicenceGateRefusesMissingBadAndExpiredKeys()
        {
            using (var box = new NeoSandbox())
            {
                // An empty key and a well-shaped key that does not verify both get the same
                // refusal code.
                Assert.StartsWith("False|10201914|", box.Jobs.LicenceAnswer(string.Empty, string.Empty));
                Assert.StartsWith("False|10201914|", box.Jobs.LicenceAnswer("0123-4567-89AB-CDEF", "TC012345"));
                Assert.Equal("True|TermOver", box.Jobs.ExpiredKeyControl());
                Assert.Equal("False|License:10201914", box.Jobs.WriteJxUserWithoutLicence());
            }
        }

        [Fact]
        public void JxUserFileIsSchemaCheckedAndItsReadIsRefusedWithoutALicence()
        {
            using (var box = new NeoSandbox())
            {
                const string user = "<Config><Version>1.0</Version><UserType><Protcol>JX</Protcol><User>Partner</User>" +
                    "<JXClientType><HostURL>http://127.0.0.1:8080/jx</HostURL></JXClientType></UserType>" +
                    "<FileType><JXCFileTypeSend><File>F1</File><SendOrReceive>Send</SendOrReceive></JXCFileTypeSend></FileType></Config>";
                // The valid file passes the schema check with no errors, yet ReadUser still
                // returns False with the same code the log test records. Removing the User element
                // makes the schema check itself fail with errors.
                Assert.Equal(new[] { "True", "0", "False|10201915" }, box.Jobs.JxUserFileCheckedAndReadBehindTheLicence(user));
                string[] bad = box.Jobs.JxUserFileCheckedAndReadBehindTheLicence(user.Replace("<User>Partner</User>", ""));
                Assert.Equal("False", bad[0]);
                Assert.NotEqual("0", bad[1]);
            }
        }

        [Fact]
        public void SwitchNamesThatCallersCompareAsTextKeepTheirOwnSpelling()
        {
            // 098 Parameters compares the command-line word with Off.ToString() / On.ToString().
            Assert.Equal("Off", Common.IsDecompress.Off.ToString());
            // Off and No are equal values of IsDecompress, and the line above shows ToString still
            // gives "Off".
            Assert.Equal(Common.IsDecompress.Off, Common.IsDecompress.No);
            Assert.Equal("Off", Common.IsDuplicateExitCode.Off.ToString());
            Assert.Equal("On", Common.IsDuplicateExitCode.On.ToString());
        }

        [Fact]
        public void XsdAccessValidatesASettingsFile()
        {
            using (var box = new NeoSandbox())
            {
                // The job returns InvalidationTypeValues as integer text across the domain
                // boundary, so the expected values are built the same way.
                string ok = ((int)InvalidationTypeValues.OK).ToString(), schema = ((int)InvalidationTypeValues.Schema).ToString();
                Assert.Equal(new[] { ok, "", "True" }, box.Jobs.ValidateSettingsXml("<Config><Version>1.0</Version><Interval>5</Interval></Config>"));
                string[] bad = box.Jobs.ValidateSettingsXml("<Config><Version>1.0</Version><Interval>five</Interval></Config>");
                Assert.Equal(schema, bad[0]);
                Assert.Equal(schema + ":Sample.xml;", bad[1]);
                Assert.Equal(((int)InvalidationTypeValues.Structure).ToString(), box.Jobs.ValidateSettingsXml("<Config><Version>")[0]);
            }
        }

        [Fact]
        public void DataAccessReadsChecksAndTracksTheFileTime()
        {
            using (var box = new NeoSandbox())
            {
                Assert.Equal("True||Data.xml|False|True",
                    box.Jobs.ReadAndCheckWithDataAccess("<Config><Version>1.0</Version><Interval>5</Interval></Config>"));
                Assert.StartsWith("False|1;|Data.xml",
                    box.Jobs.ReadAndCheckWithDataAccess("<Config><Version>1.0</Version><Interval>x</Interval></Config>"));
            }
        }
    }
}
