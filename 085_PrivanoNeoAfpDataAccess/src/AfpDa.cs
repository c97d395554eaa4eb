using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.Linq;
using Privano.Neo.Base;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess {
    /// <summary>
    /// ApplicationFlow基本設定の操作クラス
    /// </summary>
    public class AfpDa : Privano.Neo.Base.DataAccesses.DataAccess {

        #region field
        protected Logging logging;
        protected bool suppressedLogging;
        protected int license;
        protected int limitDate;

        protected string dirOfAfp;
        protected string dirOfJx;
        protected string dirOfZc;
        protected string filter;
        protected XDocument index;

        #endregion

        #region public field
        public const string XE_AF = "ApplicationFlow";
        public const string XE_SEQ = "Sequence";
        public const string XE_AP = "Applications";
        public const string XE_AU = "ApplicationUnit";

        public const string XA_TYPE = "type";

        private const string XA_TYPE_JXC = "Jxc";
        private const string XA_TYPE_ZGN = "Zgn";

        public const string XE_IS_ACTIVE = "IsActive";
        private const string XE_COMMENT = "Comment";

        public const string X_ROOT = "Settings";
        public const string X_ELEMENT = "Setting";
        public const string X_NAME = "Name";
        public const string X_PROTOCOL = "Protocol";
        public const string X_USER = "User";
        public const string X_FILE = "File";
        public const string X_SOR = "SendOrReceive";
        public const string X_COMMENT = "Comment";

        public const string TN_INLINELIST = "TreeNodeInlineList";
        public const string IK_BASE = "NsAfBase";
        public const string IK_NS = "NsAf";

        public const string XE_ROOT = "Config";
        public const string XE_UT = "UserType";
        public const string XE_PROTOCOL_J = "Protcol";
        public const string XE_PROTOCOL_Z = "Protocol";
        public const string XE_FT = "FileType";
        public const string XE_JXSEND = "JXCFileTypeSend";
        public const string XE_JXRECEIVE = "JXCFileTypeReceive";

        public string ExistingName { get; protected set; }

         #endregion

        #region private field
        private readonly static string[] _comApplications = new string[] { 
            XA_TYPE_JXC, 
            XA_TYPE_ZGN };
        #endregion

        #region protected method

        // フォルダ取得
        private void getPath() {
            string errorMessage = string.Empty;

            Common.GetInstance().CheckFolder(dirOfAfp, string.Empty, ref errorMessage);
            Common.GetInstance().CheckFolder(dirOfJx, string.Empty, ref errorMessage);
        }
        // パス取得
        private string getPath(string name) {
            getPath();
            return string.Format("{0}\\{1}.xml", dirOfAfp, name);
        }
        private const int LICENSE_ENABLE_MAX = 1;
        /// <summary>
        /// ライセンスは有効範囲内かどうか
        /// </summary>
        /// <returns></returns>
        private bool isLicenseCorrect() {
            Logging.DebugBegan();
            bool result = false;
            // Any license value up to 1 passes, including zero and negative values that the
            // constructor uses after a license read failure.
            if (this.license <= LICENSE_ENABLE_MAX) {
                result = true;
            }
            return result;
        }
        private const int LICENSE_OPTION_MODE = 1;
        /// <summary>
        /// ライセンスは評価版かどうか
        /// </summary>
        /// <returns></returns>
        private bool isLicenseEvaluation() {
            Logging.DebugBegan();
            bool result = false;
            if (this.license == LICENSE_OPTION_MODE) {
                result = true;
            }
            return result;
        }
        /// <summary>
        /// ライセンスは評価版&&ライセンス期限内?
        /// </summary>
        /// <returns></returns>
        private bool isLicenseExpired(FileInfo info) {
            Logging.DebugBegan();
            bool result = false;

            // 機能が有効かどうか?
            if (1 <= this.license) {
                // Advanced/Basicのｓ機能
                if (this.license == LICENSE_OPTION_MODE) {
                    // インストール後に作られたファイルのみAdvanced/Basic可
                    int lastWriteTime = int.Parse(info.LastWriteTime.ToString("yyyyMMdd"));
                    // The InstallDate setting must turn into a yyyyMMdd number once its slashes
                    // are stripped, such as "2024/04/01" becoming 20240401. Any other format makes
                    // int.Parse throw.
                    int installDate = int.Parse(Common.GetSystemSettings("InstallDate").Replace("/", string.Empty));
                    if (lastWriteTime < installDate) {
                        Logging.Debug(string.Format("{0} last write time is {1}. it is expired {2}", info.Name, lastWriteTime, installDate));
                        result = true;
                    }
                }
                else {
                    Logging.Debug("Base function has no license.");
                    result = true;
                }
            }

            // The status is set even when logging is suppressed. Only the timestamp, operation ID
            // and append step are skipped.
            if (result) {
                logging.OperationStatus = Logging.OperationStatusType.NotPermitted;
                if (!suppressedLogging) {
                    logging.OperationDatetime = DateTime.Now;
                    logging.OperationID = "10202156";
                    try {
                        logging.OperationAppend(Path.GetFileNameWithoutExtension(info.Name));
                    }
                    catch (Exception Ex) {
                        Logging.DebugException(Ex);
                        // Rethrowing with "throw Ex" resets the stack trace to this line.
                        throw Ex;
                    }
                }
            }
            return result;
        }
        /// <summary>
        /// インデックス作成
        /// </summary>
        protected void createIndex() {
            Logging.DebugBegan();
            this.index = new XDocument(
                new XDeclaration("1.0", "utf-8", "yes"),
                new XElement(X_ROOT)
                );

            this.getPath();
            DirectoryInfo directoryinfo = new DirectoryInfo(this.dirOfAfp);
            // ファイル名順に取得
            var files = directoryinfo.GetFiles(this.filter).OrderBy(c => Path.GetFileNameWithoutExtension(c.Name));

            var xsi = (XNamespace)"http://www.w3.org/2001/XMLSchema-instance";
            string name = string.Empty;
            string protocol = string.Empty;
            string user = string.Empty;
            string file = string.Empty;
            string sendOrReceive = string.Empty;
            string comment = string.Empty;
            foreach (FileInfo info in files) {
                Logging.Debug(string.Format("Flow Index try to insert {0}.", info.Name));
                // Only files with an exact lower-case ".xml" extension count, because the string
                // comparison is case-sensitive. isLicenseExpired runs for each such file and can
                // write a NotPermitted operation log entry even when the file is then left out of
                // the index.
                if (Path.GetExtension(info.Name).Equals(".xml") && !this.isLicenseExpired(info)) {
                    name = Path.GetFileNameWithoutExtension(info.Name);
                    this.Check(name);
                    if (this.IsCorrectSchema()) {
                        // Reset per file so that values from the previous file cannot leak into an
                        // entry whose Jxc and Zgn passes both find nothing.
                        protocol = user = file = sendOrReceive = comment = string.Empty;
                        try {
                            var xe_af = XDocument.Load(info.FullName).Element(XE_AF);
                            // スケジュール起動実行可否
                            foreach (var ele in xe_af.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                                .Where(c => c.Attribute(xsi + XA_TYPE).Value.Equals(XA_TYPE_JXC))) {
                                // For Jxc only the first Jxc unit in document order is considered.
                                // If that unit is inactive, the loop stops and later Jxc units are
                                // never examined, so protocol stays empty and the Zgn pass is
                                // tried next.
                                if (!ele.Element(XE_IS_ACTIVE).Value.Equals("true")) break;
                                protocol = ele.Attribute(xsi + XA_TYPE).Value;
                                user = ele.Element(X_USER).Value;
                                file = ele.Element(X_FILE).Value;
                                break;
                            }
                            if (protocol.Equals(string.Empty)) {
                                // Unlike the Jxc pass, inactive Zgn units are skipped with
                                // continue and no break follows a match. When several Zgn units
                                // are active, the last one in document order wins.
                                foreach (var ele in xe_af.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                                    .Where(c => c.Attribute(xsi + XA_TYPE).Value.Equals(XA_TYPE_ZGN))) {
                                    if (!ele.Element(XE_IS_ACTIVE).Value.Equals("true")) continue;
                                    protocol = ele.Attribute(xsi + XA_TYPE).Value;
                                    user = ele.Element(X_USER).Value;
                                    file = ele.Element(X_FILE).Value;
                                    sendOrReceive = ele.Element(X_SOR).Value;
                                }
                            }
                            if (0 < xe_af.Elements(XE_COMMENT).Count()) {
                                comment = xe_af.Element(XE_COMMENT).Value;
                            }
                            var xe = new XElement(
                                new XElement(X_ELEMENT,
                                    new XElement(X_NAME, name),
                                    new XElement(X_PROTOCOL, protocol),
                                    new XElement(X_USER, user),
                                    new XElement(X_FILE, file),
                                    new XElement(X_SOR, string.Empty),
                                    new XElement(X_COMMENT, comment)
                                )
                            );
                            if (protocol.Equals(XA_TYPE_ZGN)) {
                                xe.Element(X_SOR).SetValue(sendOrReceive);
                            }
                            this.index.Root.Add(xe);
                            Logging.Debug("  ... inserted.");
                        }
                        catch (Exception) {
                        }
                    }
                }
            }

            Logging.DebugFinishing();
        }
        /// <summary>
        /// 保持対象のユーザーファイルかどうか
        /// </summary>
        /// <param name="xe"></param>
        /// <returns></returns>
        protected bool isStoredUserFile(XElement xe) {
            Logging.DebugBegan();
            string name = xe.Element(X_NAME).Value;
            string protocol = xe.Element(X_PROTOCOL).Value;
            string user = xe.Element(X_USER).Value;
            string file = xe.Element(X_FILE).Value;
            string sendOrReceive = xe.Element(X_SOR).Value;
            return AfpDa.IsStored(name, protocol, user, file, sendOrReceive, this.index);
        }
        #endregion

        #region public method
        /// <summary>
        /// ログ無効
        /// </summary>
        public void SetSuppressing() {
            this.suppressedLogging = true;
        }
        /// <summary>
        /// ログ有効
        /// </summary>
        public void SetLiberation() {
            this.suppressedLogging = false;
        }

        /// <summary>
        /// インデックスチェック
        /// </summary>
        public XDocument CheckIndex(bool valid) {
            Logging.DebugBegan();
            this.SetGetSchemaErrorCallback(getSchemaValidationMessages);

            index = this.GetIndex();
            // ファイルの整合性チェック
            List<string> namesToRemove = new List<string>();
            // Entries cannot be removed while Elements() is being enumerated, so names are
            // collected here and removed in a second pass.
            foreach (var ele in index.Element(X_ROOT).Elements(X_ELEMENT)) {
                Logging.Debug(string.Format("Check element {0} {1} {2}", ele.Element(X_NAME).Value, ele.Element(X_USER).Value, ele.Element(X_FILE).Value));
                Neo.Utility.DoEvents();
                string name = ele.Element(X_NAME).Value;
                try {
                    // A new AfpDa per name loads that flow's own settings and related
                    // communication files. The constructor and any later step that throws send the
                    // entry to the removal list.
                    var da = new AfpDa(name);
                    if (valid) {
                        // Validation compares against this.index, which still holds every entry at
                        // this point, including ones already marked for removal. A flow can
                        // therefore count as a duplicate of an entry that is dropped later in the
                        // same pass.
                        if (da.Validate(this.index)) {
                            // 起動可否を最新の状態に
                            ele.Element(X_SOR).SetValue(da.GetSendOrReceive());
                        }
                        else {
                            Logging.Debug(" ... will remove. Cause valid");
                            namesToRemove.Add(name);
                        }
                    }
                    else {
                        // 起動可否を最新の状態に
                        ele.Element(X_SOR).SetValue(da.GetSendOrReceive());
                    }
                }
                catch (Exception) {
                    Logging.Debug(" ... will remove. Cause exception");
                    namesToRemove.Add(name);
                }
            }
            foreach (string name in namesToRemove) {
                // Removes every index entry with the same name. Names come from file names, so
                // there is normally one.
                index.Element(X_ROOT).Elements(X_ELEMENT).Where(c => c.Element(X_NAME).Value.Equals(name)).Remove();
            }

            Logging.DebugFinishing();
            return index;
        }
        /// <summary>
        /// インデックスチェック
        /// </summary>
        public XDocument CheckIndex() {
            return CheckIndex(false);
        }
        /// <summary>
        /// インデックス取得
        /// </summary>
        /// <returns></returns>
        public XDocument GetIndex() {
            Logging.DebugBegan();
            // The index is built once and cached per instance. Files added or changed on disk
            // afterwards are not seen until a new AfpDa is made.
            if (null == this.index) {
                this.createIndex();
            }
            return this.index;
        }
        /// <summary>
        /// 指定Userのインデックス情報に、送受信ファイル設定の送受信区分を反映して返却する
        /// </summary>
        public XDocument GetIndex(string user, string file) {
            Logging.DebugBegan();
            XDocument xdoc = new XDocument(
                new XDeclaration("1.0", "utf-8", "yes"),
                new XElement(X_ROOT)
                );
            try {
                var filtered = this.GetIndex().Element(X_ROOT).Elements(X_ELEMENT)
                    .Where(c => c.Element(X_USER).Value.Equals(user) && c.Element(X_FILE).Value.Equals(file));
                // Each entry of that user and file receives the direction of the first file setting
                // that matches the file. files.First()
                // throws when nothing matches; the catch then returns xdoc with whatever entries
                // were added before the failure.
                if (0 < filtered.Count()) {
                    var jxcSettings = new JxcSettings(user);
                    if (((XsdAccess)jxcSettings).Exist()) {
                        var jxcSettingsDoc = ((XsdAccess)jxcSettings).Load();
                        foreach (var ele in filtered) {
                            var files = JxcSettings.GetFiles(jxcSettingsDoc, file);
                            ele.Element(X_SOR).SetValue(files.First().Element(X_SOR).Value);
                            // Adding an element that already has a parent copies it into xdoc.
                            // SetValue on the line above, however, has already changed the cached
                            // index entry itself.
                            xdoc.Element(X_ROOT).Add(ele);
                        }
                    }
                }
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }
            return xdoc;
        }

        /// <summary>
        /// 自分が担っている処理を返却する
        /// </summary>
        /// <returns>SendFlow, ReceiveFlow, スケジュール実行しないものはNone, 判別できないものはUnknown</returns>
        public ApplicationFlowTypes GetApplicationFlowType(string name) {
            Logging.DebugBegan();
            ApplicationFlowTypes result = ApplicationFlowTypes.Unknown;
            var tmpElements1 = this.GetIndex().Element(X_ROOT).Elements(X_ELEMENT)
                .Where(c => c.Element(X_NAME).Value.Equals(name));
            if (0 < tmpElements1.Count()) {
                // スケジュール実行しないものはNone
                if (tmpElements1.First().Element(X_USER).Value.Equals(string.Empty)) {
                    result = ApplicationFlowTypes.None;
                }
                else {
                    IEnumerable<XElement> tmpElements2 = Enumerable.Empty<XElement>();
                    // The protocol text stored in the index is upper-cased and compared with the
                    // enum member names. For Jxc the direction is looked up in the user's
                    // communication settings, because the index stores it empty.
                    if (tmpElements1.First().Element(X_PROTOCOL).Value.ToUpper().Equals(Common.Protocol.JX.ToString())) {
                        tmpElements2 = this.GetIndex(tmpElements1.First().Element(X_USER).Value,
                            tmpElements1.First().Element(X_FILE).Value).Element(X_ROOT)
                            .Elements(X_ELEMENT)
                            .Where(c => c.Element(X_NAME).Value.Equals(name));
                    }
                    else if (tmpElements1.First().Element(X_PROTOCOL).Value.ToUpper().Equals(Common.Protocol.ZG.ToString())) {
                        tmpElements2 = tmpElements1;
                    }
                    // tmpElements2 stays empty when the protocol matches neither JX nor ZG, and
                    // the result then remains Unknown.
                    if (0 < tmpElements2.Count()) {
                        if (tmpElements2.First().Element(X_SOR).Value.ToUpper().Equals("SEND")) {
                            result = ApplicationFlowTypes.SendFlow;
                        }
                        else if (tmpElements2.First().Element(X_SOR).Value.ToUpper().Equals("RECEIVE")) {
                            result = ApplicationFlowTypes.ReceiveFlow;
                        }
                    }
                }
            }
            return result;
        }
        protected void getSchemaValidationMessages(int line, int position, string path, string message) {
            Logging.DebugBegan();
            // Installed as the schema-error callback in CheckIndex. Every schema error marks the
            // operation NotPermitted, and the log entry uses the file name without its extension.
            logging.OperationStatus = Logging.OperationStatusType.NotPermitted;
            if (!suppressedLogging) {
                logging.OperationDatetime = DateTime.Now;
                logging.OperationID = "10202153";
                try {
                    logging.OperationAppend(Path.GetFileNameWithoutExtension(path), message);
                }
                catch (Exception Ex) {
                    Logging.DebugException(Ex);
                    throw Ex;
                }
            }
        }

        /// <summary>
        ///指定した名前で新規作成
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public ApplicationFlow Create(string name) {
            Logging.DebugBegan();
            try {
                ApplicationFlow tmpApplicationFlow = new ApplicationFlow();
                tmpApplicationFlow.Version = XsdAccess.GetSchemaDefaultVersion("ApplicationFlow.xsd");
                tmpApplicationFlow.Name = name;
                tmpApplicationFlow.Sequence = new ApplicationSequence(tmpApplicationFlow);
                tmpApplicationFlow.Sequence.CreateApplications();
                return tmpApplicationFlow;
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
                throw Ex;
            }
        }
        /// <summary>
        /// 名前を指定しないで新規作成
        /// </summary>
        /// <returns></returns>
        public ApplicationFlow Create() {
            return this.Create(string.Empty);
        }

        /// <summary>
        /// 保存先から取得(文字列指定)
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public ApplicationFlow Read(string name) {
            Logging.DebugBegan();
            try {
                this.getPath();
                string tmpApplicationFlowPath = string.Format(@"{0}\{1}.xml", dirOfAfp,name);
                ApplicationFlow tmpApplicationFlow = null;
                XmlSerializer tmpSerializer = new XmlSerializer(typeof(ApplicationFlow));
                using (XmlTextReader tmpXmlTextReader = new XmlTextReader(tmpApplicationFlowPath)) {
                    tmpApplicationFlow = (ApplicationFlow)tmpSerializer.Deserialize(tmpXmlTextReader);
                }
                tmpApplicationFlow.Name = name;
                tmpApplicationFlow.Sequence.Parent = tmpApplicationFlow;
                // Deserialization does not set the back-references or positions, so they are
                // rebuilt here before SetFixedValues and RepairValues, which may depend on them.
                for (int i = 0; i < tmpApplicationFlow.Sequence.Applications.Length; i++) {
                    tmpApplicationFlow.Sequence.Applications[i].Parent = tmpApplicationFlow.Sequence;
                    tmpApplicationFlow.Sequence.Applications[i].Position = i;
                    tmpApplicationFlow.Sequence.Applications[i].SetFixedValues();
                    if (tmpApplicationFlow.Sequence.Applications[i].ApplicationType.Equals(ApplicationTypes.Any)) {
                        // Only Any units get the four child slots. CreateChildAny leaves existing
                        // ChildAny arrays as they are.
                        CreateChildAny((Any)tmpApplicationFlow.Sequence.Applications[i]);
                    }
                }

                // 値をなおしておく
                tmpApplicationFlow.RepairValues();
                return tmpApplicationFlow;
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
                throw Ex;
            }
        }
        /// <summary>
        /// 動的のサブ作成
        /// </summary>
        /// <param name="anyInstance"></param>
        public virtual void CreateChildAny(Any anyInstance) {
            Logging.DebugBegan();
            // ネストのときは4つまで
            if (anyInstance.ChildAny == null) {
                // Always exactly four children, numbered and positioned 2 through 5, since the
                // parent Any occupies number 1. Children start inactive.
                anyInstance.ChildAny = new AnyChild[] { new AnyChild(), new AnyChild(), new AnyChild(), new AnyChild() };
                for (int i = 0; i < anyInstance.ChildAny.Length; i++) {
                    anyInstance.ChildAny[i].ChildAnyNumber = i + 2;
                    anyInstance.ChildAny[i].Any = new ChildAnyType();
                    // Children share the parent Any's Sequence as their Parent, not the Any
                    // itself.
                    anyInstance.ChildAny[i].Any.Parent = anyInstance.Parent;
                    anyInstance.ChildAny[i].Any.Position = i + 2;
                    anyInstance.ChildAny[i].Any.SetFixedValues();
                    anyInstance.ChildAny[i].Any.IsActive = false;
                    anyInstance.ChildAny[i].Any.Name =
                        string.Format(ApplicationTypes.FormatOfNameOfChildAny, i + 2);
                    // Fifty empty strings rather than null, so every argument slot serializes as
                    // an element with a value.
                    anyInstance.ChildAny[i].Any.FaultAction.ProgramArguments = new string[50];
                    for (int j = 0; j < anyInstance.ChildAny[i].Any.FaultAction.ProgramArguments.Length; j++) {
                        anyInstance.ChildAny[i].Any.FaultAction.ProgramArguments[j] = string.Empty;
                    }
                    anyInstance.ChildAny[i].Any.SkipAction.ProgramArguments = new string[50];
                    for (int j = 0; j < anyInstance.ChildAny[i].Any.SkipAction.ProgramArguments.Length; j++) {
                        anyInstance.ChildAny[i].Any.SkipAction.ProgramArguments[j] = string.Empty;
                    }
                }
            }
            Logging.DebugFinishing();
        }
        /// <summary>
        /// 保存先へ書き込み
        /// </summary>
        /// <param name="instance"></param>
        /// <returns></returns>
        public void Write(ApplicationFlow instance) {
            Logging.DebugBegan();
            try {

                License license = new License();
                var isActivate = string.Empty;
                var validUntil = string.Empty;
                // Writing requires the Advanced function to be active. This check is separate from
                // the numeric license read in the constructor.
                if (!license.IsActivateFunctionCheck(License.FunctionMode.Advanced, out isActivate, out validUntil)) {
                    throw new LicenseViolationException(isActivate, validUntil);
                }
                string tmpApplicationFlowPath = this.getPath(instance.Name);
                instance.Version = Common.GetAfpSettingsVersion();

                var xns = GetNamespaces();
                // Index 2 is the Com slot from OrderOfApplication. Only a Jxc instance there gets
                // the overrides that drop SendOrReceive from Com. Fewer than three applications
                // makes this throw.
                if (instance.Sequence.Applications[2].GetType() == typeof(Jxc)) {
                    var overrides = GetJxcAttribute();
                    Privano.Neo.Base.DataAccesses.DataAccess.Write(typeof(ApplicationFlow), instance, tmpApplicationFlowPath, overrides, xns);
                }
                else {
                    Privano.Neo.Base.DataAccesses.DataAccess.Write(typeof(ApplicationFlow), instance, tmpApplicationFlowPath, xns);
                }
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
                throw Ex;
            }
        }
        /// <summary>
        /// ファイルがValidだったらXDocumentにLoadする
        /// </summary>
        /// <param name="name"></param>
        public override void Check(string name) {
            Logging.DebugBegan();
            string filePath = this.getPath(name);
            // base.Check receives the full path built from the name, while callers pass only the
            // bare name.
            base.Check(filePath);
            Logging.DebugFinishing();
        }
        public bool Exist(string name) {
            Logging.DebugBegan();
            bool exist = false;
            if (File.Exists(this.getPath(name))) {
                exist = true;
            }
            return exist;
        }
        public bool ExistInIndex(string name) {
            Logging.DebugBegan();
            // ExistingName is cleared on every call, so after a miss it is empty rather than the
            // result of an earlier lookup.
            this.ExistingName = string.Empty;
            bool result = false;
            // GetIndex both builds and stores this.index, so its return value does not need to be
            // kept here.
            if (this.index == null) {
                this.GetIndex();
            }
            var query = this.index.Element(X_ROOT).Elements(X_ELEMENT)
                .Where(c => c.Element(X_NAME).Value.Equals(name));

            if (0 < query.Count()) {
                result = true;
            }

            if (result) {
                this.ExistingName = name;
            }
            return result;
        }
        public bool ExistInIndex(string protocol, string user, string file, string sendOrReceive) {
            Logging.DebugBegan();
            this.ExistingName = string.Empty;
            bool result = false;
            if (this.index == null) {
                this.GetIndex();
            }
            var query = this.index.Element(X_ROOT).Elements(X_ELEMENT).Where(c =>
                c.Element(X_PROTOCOL).Value.ToUpper().Equals(protocol.ToUpper()) &&
                c.Element(X_USER).Value.Equals(user) &&
                c.Element(X_FILE).Value.Equals(file) &&
                c.Element(X_SOR).Value.ToUpper().Equals(sendOrReceive.ToUpper()));

            if (0 < query.Count()) {
                result = true;
            }

            if (result) {
                // When several entries match, the first one in index order, which is file-name
                // order, is reported.
                this.ExistingName = query.First().Element(X_NAME).Value;
            }
            return result;
        }
        public bool ExistInIndex(string user, string file) {
            Logging.DebugBegan();
            this.ExistingName = string.Empty;
            bool result = false;
            if (this.index == null) {
                this.GetIndex();
            }
            var query = this.index.Element(X_ROOT).Elements(X_ELEMENT).Where(c =>
                c.Element(X_USER).Value.Equals(user) &&
                c.Element(X_FILE).Value.Equals(file) &&
                c.Element(X_PROTOCOL).Value.ToUpper().Equals(XA_TYPE_JXC.ToUpper()));

            if (0 < query.Count()) {
                result = true;
            }

            if (result) {
                this.ExistingName = query.First().Element(X_NAME).Value;
            }
            return result;
        }
        /// <summary>
        /// すべてのApplicationFlow基本設定ファイル名を取得
        /// </summary>
        /// <returns></returns>
        public string[] GetNames() {
            Logging.DebugBegan();
            try {
                this.getPath();
                DirectoryInfo directoryinfo = new DirectoryInfo(this.dirOfAfp);
                List<string> tmpApplicationFlowPathList = new List<string>();
                string check = string.Empty;
                foreach (System.IO.FileInfo item in directoryinfo.GetFiles(this.filter)) {
                    check = Path.GetFileNameWithoutExtension(item.Name);
                    this.Check(check);
                    // The field is read directly here, while createIndex calls IsCorrectSchema();
                    // both reflect the result of the Check call just before.
                    if (this.isCorrectSchema) {
                        tmpApplicationFlowPathList.Add(check);
                    }
                }
                return tmpApplicationFlowPathList.ToArray();
            }
            catch (Exception Ex) {
                throw Ex;
            }
        }
        /// <summary>
        /// インスタンスのクローン作成
        /// </summary>
        /// <param name="instance"></param>
        /// <returns></returns>
        public ApplicationUnit Clone(ApplicationUnit instance) {
            Logging.DebugBegan();
            try {
                ApplicationUnit cloneInstance = null;
                if (instance.GetType() == typeof(Jxc)) {
                    var overrides = GetJxcAttribute();
                    cloneInstance = (ApplicationUnit)Privano.Neo.Base.DataAccesses.DataAccess.Clone(instance, instance.GetType(), overrides);
                }
                else {
                    cloneInstance = (ApplicationUnit)Privano.Neo.Base.DataAccesses.DataAccess.Clone(instance, instance.GetType());
                }
                return cloneInstance;
            }
            catch (Exception Ex) {
                throw Ex;
            }
        }
        #endregion

        #region Version 間の互換性を取るために変換
        /// <summary>
        /// Version1.Version2互換用
        /// </summary>
        /// <param name="instance"></param>
        /// <returns></returns>
        public ClassesV1.ApplicationFlow Convert(ClassesV1.ApplicationFlow instance) {
            Logging.DebugBegan();
            ClassesV1.ApplicationFlow result = null;
            try {
                XmlAttributeOverrides overrides = null;
                // This compares the V1 flow object to ClassesV1.Jxc, so it is never true and empty
                // overrides are always used. The two serializers must agree on element names for
                // the stream round-trip to work.
                if (instance.GetType() == typeof(ClassesV1.Jxc)) {
                    overrides = GetJxcAttribute();
                }
                else {
                    overrides = new XmlAttributeOverrides();
                }
                XmlSerializerNamespaces xns = GetNamespaces();

                XmlSerializer ser1 = new XmlSerializer(typeof(ClassesV1.ApplicationFlow), overrides);
                XmlSerializer ser2 = new XmlSerializer(typeof(ClassesV1.ApplicationFlow));
                using (MemoryStream ms = new MemoryStream()) {
                    ser1.Serialize(ms, instance, xns);
                    // Rewind so the second serializer reads the document that was just written
                    // from its start.
                    ms.Seek(0, SeekOrigin.Begin);
                    result = (ClassesV1.ApplicationFlow)ser2.Deserialize(ms);
                }
                // Name is not part of the serialized form, so it is copied over by hand, and
                // parent links and positions are rebuilt as in Read.
                result.Name = instance.Name;
                result.Sequence.Parent = result;
                for (int i = 0; i < result.Sequence.Applications.Length; i++) {
                    result.Sequence.Applications[i].Parent = result.Sequence;
                    result.Sequence.Applications[i].Position = i;
                    result.Sequence.Applications[i].SetFixedValues();
                }
                result.RepairValues();
            }
            catch (Exception Ex) {
                throw Ex;
            }
            return result;
        }
#if CLASSES_V0 // 旧モデル（Classes\）は ClassesV1 と一つにしたため、この向きの変換は上の Convert と同じになります。
        /// <summary>
        /// Version1.Version2互換用
        /// </summary>
        /// <param name="instance"></param>
        /// <returns></returns>
        public ClassesV1.ApplicationFlow Convert(Classes.ApplicationFlow instance) {
            Logging.DebugBegan();
            ClassesV1.ApplicationFlow result = null;
            try {
                XmlAttributeOverrides overrides = null;
                // Compares the whole flow object with Jxc, so the same note applies as in the
                // other Convert: empty overrides are always used.
                if (instance.GetType() == typeof(Jxc)) {
                    overrides = GetJxcAttribute();
                }
                else {
                    overrides = new XmlAttributeOverrides();
                }
                XmlSerializerNamespaces xns = GetNamespaces();

                XmlSerializer ser1 = new XmlSerializer(typeof(ClassesV1.ApplicationFlow));
                XmlSerializer ser2 = new XmlSerializer(typeof(Classes.ApplicationFlow), overrides);
                using (MemoryStream ms = new MemoryStream()) {
                    ser2.Serialize(ms, instance, xns);
                    ms.Seek(0, SeekOrigin.Begin);
                    result = (ClassesV1.ApplicationFlow)ser1.Deserialize(ms);
                }
                result.Name = instance.Name;
                result.Sequence.Parent = result;
                for (int i = 0; i < result.Sequence.Applications.Length; i++) {
                    result.Sequence.Applications[i].Parent = result.Sequence;
                    result.Sequence.Applications[i].Position = i;
                    result.Sequence.Applications[i].SetFixedValues();
                }
                result.RepairValues();
            }
            catch (Exception Ex) {
                throw Ex;
            }
            return result;
        }
#endif
        #endregion

        #region Constructor
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AfpDa()
            : base(_afpSchemaNames) {
            Logging.DebugBegan();
            this.logging = new Logging();

            try {
                License license = new License();
                // limitDate is filled through the out parameter. Any failure leaves both values at
                // 0, which isLicenseCorrect accepts and isLicenseExpired treats as never expired.
                this.license = license.GetLicenseInformation(LICENSE_OPTION_MODE, out this.limitDate);
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
                this.license = 0;
                this.limitDate = 0;
            }

            this.dirOfAfp = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), X_ROOT, "Afp");
            this.dirOfJx = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), X_ROOT, "JX");
            this.dirOfZc = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), X_ROOT, "ZGN");
            this.filter = "*.xml";
            this.index = null;

            // Logging starts suppressed; SetLiberation must be called to record operation logs.
            this.suppressedLogging = true;
            this.ExistingName = string.Empty;

            Logging.DebugFinishing();
        }

        private static XmlAttributeOverrides _overrides = null;
        public static XmlAttributeOverrides GetJxcAttribute() {
            Logging.DebugBegan();
            // Built once and shared by all instances. Callers must not change the returned object,
            // since every later serializer receives the same instance.
            if (_overrides == null) {
                var attrs = new System.Xml.Serialization.XmlAttributes();
                attrs.XmlIgnore = true;
                _overrides = new XmlAttributeOverrides();
                // Hides Com.SendOrReceive when serializing Jxc units, because Jxc takes its
                // direction from the communication settings.
                _overrides.Add(typeof(Com), X_SOR, attrs);
            }
            return _overrides;
        }
        private static XmlSerializerNamespaces _xnamespaces = null;
        public static XmlSerializerNamespaces GetNamespaces() {
            Logging.DebugBegan();
            // Cached like the overrides; the prefixes set here decide how xsi:type and other
            // namespaces are written.
            if (_xnamespaces == null) {
                _xnamespaces = new XmlSerializerNamespaces();
                _xnamespaces.Add("xs", XsdAccess.GetIndexValue("NsXs"));
                _xnamespaces.Add("xsi", XsdAccess.GetIndexValue("NsXsi"));
                _xnamespaces.Add("simple", XsdAccess.GetIndexValue("NsSimple"));
                _xnamespaces.Add("base", XsdAccess.GetIndexValue(IK_BASE));
            }
            return _xnamespaces;
        }
        #endregion

        #region AfpGui.ApplicationUnitSettingsDialog
        private XDocument _xdAf = null;
        private XDocument _xdCom = null;
        private XElement _xeFile = null;

        /// <summary>
        /// 引数の value=false の Setting/IsActive を true にしようとしたときのコールバック引数を設定
        /// </summary>
        public GetInvalidMessage GetInvalidSettingMessage { get; set; }

        private string _name = null;
        private bool _isTransmissionActive = false;
        private string _user = null;
        private string _file = null;
        private string _protocol = null;
        private string _sendOrReceive = null;

        /// <summary>
        /// 基本設定をXDocumentに図
        /// </summary>
        private void initializeAf() {
            Logging.DebugBegan();
            FileInfo info = new FileInfo(string.Format(@"{0}\{1}.xml", dirOfAfp, this._name));
            if (!info.Exists) {
                return;
            }

            try {
                _xdAf = XDocument.Load(info.FullName, LoadOptions.None);
                XNamespace xsi = "http://www.w3.org/2001/XMLSchema-instance";
                foreach (var ele in _xdAf.Element(XE_AF).Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                    .Where(c1 => _comApplications.Contains(c1.Attribute(xsi + XA_TYPE).Value))) {
                    // A text that fails to parse leaves the flag false. The loop looks only at the
                    // first Jxc or Zgn unit and stops there.
                    bool.TryParse(ele.Element(XE_IS_ACTIVE).Value, out this._isTransmissionActive);
                    if (!this._isTransmissionActive) break;
                    this._protocol = ele.Attribute(xsi + XA_TYPE).Value;
                    this._user = ele.Element(X_USER).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                    this._file = ele.Element(X_FILE).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                    // Jxc direction is not read from the flow; initializeJx takes it from the
                    // user's file setting.
                    if (this._protocol.Equals(XA_TYPE_JXC)) break;
                    this._sendOrReceive = ele.Element(X_SOR).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                    break;
                }
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
            }
        }
        private void initializeJx() {
            Logging.DebugBegan();
            // Inactive or absent communication units skip loading, which leaves _xdCom and _xeFile
            // null for ValidComApplication.
            if (!this._isTransmissionActive) return;

            try {
                FileInfo info = new FileInfo(string.Format(@"{0}\{1}.xml", dirOfJx, this._user));
                if (!info.Exists) return;
                _xdCom = XDocument.Load(info.FullName);
                // The element name "Protcol" is spelled as stored in the JX files, unlike the ZGN
                // files. The protocol value read here replaces the xsi:type read in initializeAf.
                this._protocol = _xdCom.Element(XE_ROOT).Element(XE_UT).Element(XE_PROTOCOL_J).Value;

                var filtered = _xdCom.Element(XE_ROOT).Element(XE_FT).Elements().Where(c => {
                    return c.Element(X_FILE).Value.Equals(_file);
                });
                if (filtered.Count() <= 0) return;
                this._xeFile = filtered.First();
                this._sendOrReceive = _xeFile.Element(X_SOR).Value.Trim(XsdAccess.WhiteSpaceCollapse);
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
            }
        }
        private void initializeZc() {
            Logging.DebugBegan();
            if (!this._isTransmissionActive) return;

            try {
                FileInfo info = new FileInfo(string.Format(@"{0}\{1}.xml", dirOfZc, this._user));
                if (!info.Exists) return;
                _xdCom = XDocument.Load(info.FullName);
                this._protocol = _xdCom.Element(XE_ROOT).Element(XE_UT).Element(XE_PROTOCOL_Z).Value;

                var filtered = _xdCom.Element(XE_ROOT).Element(XE_FT).Elements().Where(c => {
                    // Zgn file settings are matched on file name and direction, unlike JX, which
                    // matches on file name alone.
                    return (c.Element(X_FILE).Value.Equals(_file)) &&
                    (c.Element(X_SOR).Value.Equals(_sendOrReceive));
                });
                if (filtered.Count() <= 0) return;
                this._xeFile = filtered.First();
            }
            catch (Exception Ex) {
                Logging.DebugException(Ex);
            }
        }

        /// <summary>
        /// 基本設定を返す
        /// </summary>
        /// <returns></returns>
        public XDocument GetAfSetting() {
            return this._xdAf;
        }
        /// <summary>
        /// 起動部品を使って転送を行うかどうか
        /// </summary>
        /// <returns></returns>
        public bool IsTransmissionActive() {
            return this._isTransmissionActive;
        }
        /// <summary>
        /// User を返す
        /// </summary>
        /// <returns></returns>
        public string GetUser() {
            return this._user;
        }
        /// <summary>
        /// File を返す
        /// </summary>
        /// <returns></returns>
        public string GetFile() {
            return this._file;
        }
        /// <summary>
        /// Protocol を返す
        /// </summary>
        /// <returns></returns>
        public string GetProtocol() {
            return this._protocol;
        }
        /// <summary>
        /// SendOrReceive を返す
        /// </summary>
        /// <returns></returns>
        public string GetSendOrReceive() {
            return this._sendOrReceive;
        }
        /// <summary>
        /// 送受信設定を返す
        /// </summary>
        /// <returns></returns>
        public XDocument GetComSetting() {
            return this._xdCom;
        }
        /// <summary>
        /// 送受信ファイル設定を返す
        /// </summary>
        /// <returns></returns>
        public XElement GetFileSetting() {
            return this._xeFile;
        }
        /// <summary>
        /// 渡されたデータを返す
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        private bool getInvalidSettingMessage(params object[] data) {
            // Always returns false, so callers can write result = getInvalidSettingMessage(...) to
            // record the failure and report it in one step.
            if (this.GetInvalidSettingMessage == null) {
                return false;
            }
            Logging.DebugBegan();
            this.GetInvalidSettingMessage.Invoke(data);
            return false;
        }

        /// <summary>
        /// 最終更新日を返す
        /// </summary>
        /// <returns></returns>
        public DateTime GetLastUpdate() {
            Logging.DebugBegan();
            FileInfo info = new FileInfo(string.Format(@"{0}\{1}.xml", dirOfAfp, this._name));
            if (!info.Exists) {
                // 存在しなかったら最も古い日時を返す
                return DateTime.MinValue;
            }
            return info.LastWriteTime;
        }

        /// <summary>
        /// 設定の順序が保障されているかどうか
        /// </summary>
        /// <returns></returns>
        public bool IsOrderValid() {
            Logging.DebugBegan();
            // 初期化
            bool result = false;
            // XAttributeの指定に使用
            XName type = "{http://www.w3.org/2001/XMLSchema-instance}" + XA_TYPE;
            // ApplicationUnit 群
            var applications = from c in this._xdAf.Element(XE_AF).Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                               select c;
            // ApplicationUnit 群の要素数チェック
            if (applications.Count() != _applicationOrder.Length)
                return result;
            // ApplicationUnit 群の順番をチェック
            for (int i = 0; i < applications.Count(); i++) {
                XAttribute element = applications.ElementAt(i).Attribute(type);
                // The Com slot may hold Jxc or Zgn; every other slot must match _applicationOrder
                // exactly.
                if (i == (int)OrderOfApplication.Com) {
                    // JXのみTypeは二種類
                    if ((!element.Value.Equals(XA_TYPE_JXC)) && (!element.Value.Equals(XA_TYPE_ZGN))) {
                        this.getInvalidSettingMessage("10202255", this._name);
                        return result;
                    }
                }
                else {
                    // 決められた順序のTypeかどうか
                    if (!element.Value.Equals(_applicationOrder[i])) {
                        this.getInvalidSettingMessage("10202255", this._name);
                        return result;
                    }
                }
            }
            result = true;
            return result;
        }
        /// <summary>
        /// シーケンスの規則違反チェック
        /// </summary>
        /// <returns></returns>
        public bool IsSequenceValid() {
            Logging.DebugBegan();
            bool result = true;
            var hasSetting = from c in _xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU).Elements(XE_IS_ACTIVE)
                             select c;
            // Direction values are compared case-sensitively here, unlike in the index lookups.
            // Anything other than Send or Receive, including empty, gets the same rules as Send.
            if (this._sendOrReceive.Equals("Send")) {
                if (hasSetting.ElementAt((int)OrderOfApplication.PostTranslate).Value.Equals("true")) {
                    result = this.getInvalidSettingMessage("10202256", this._name);
                }
                if (hasSetting.ElementAt((int)OrderOfApplication.Merge).Value.Equals("true")) {
                    result = this.getInvalidSettingMessage("10202260", this._name);
                }
            }
            else if (this._sendOrReceive.Equals("Receive")) {
                if (hasSetting.ElementAt((int)OrderOfApplication.PreTranslate).Value.Equals("true")) {
                    result = this.getInvalidSettingMessage("10202257", this._name);
                }
            }
            else {
                if (hasSetting.ElementAt((int)OrderOfApplication.PostTranslate).Value.Equals("true")) {
                    result = this.getInvalidSettingMessage("10202256", this._name);
                }
                if (hasSetting.ElementAt((int)OrderOfApplication.Merge).Value.Equals("true")) {
                    result = this.getInvalidSettingMessage("10202260", this._name);
                }
            }
            if (result) {
                // The Zgn rule is checked only when no earlier rule failed, so at most one message
                // is raised for Merge.
                if (this._protocol.Equals(Common.Protocol.ZG.ToString())) {
                    if (hasSetting.ElementAt((int)OrderOfApplication.Merge).Value.Equals("true")) {
                        result = this.getInvalidSettingMessage("10202265", this._name);
                    }
                }
            }

            return result;
        }
        /// <summary>
        /// 有効なものが存在しているかどうか
        /// </summary>
        /// <returns></returns>
        public bool ContainsActive() {
            Logging.DebugBegan();
            bool result = false;
            if (_xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU).Where(c => {
                return c.Element(XE_IS_ACTIVE).Value.Equals("true");
            }).Count() <= 0) {
                getInvalidSettingMessage("10202262", this._name);
                return result;
            }
            result = true;
            return result;
        }
        /// <summary>
        /// 送受信設定が重複しているかどうか
        /// </summary>
        /// <returns></returns>
        public bool IsComDuplex(XDocument index) {
            Logging.DebugBegan();
            bool result = false;
            if (index == null) return result;
            // No active communication unit means there is nothing to duplicate.
            if (_protocol.Equals(string.Empty)) return result;
            result = AfpDa.IsStored(this._name, this._protocol, this._user, this._file, this._sendOrReceive, index);
            if (result) {
                getInvalidSettingMessage("10202258", this._name, this._user, this._file, this._sendOrReceive);
            }
            return result;
        }

        private IEnumerable<XElement> getProgramArguments(XElement element) {
            Logging.DebugBegan();
            // Returns the empty sequence when the element is absent, so callers see zero arguments
            // instead of a null reference.
            if (element.Elements("ProgramArguments").Count() <= 0)
                return element.Elements("ProgramArguments");
            return from c in element.Element("ProgramArguments").Elements("string") select c;
        }
        /// <summary>
        /// ApplicationUnitのとき、障害時処理エラー時、
        /// ジョブ未実行時の妥当性をチェックして、NG時は理由をストアさせておく。また、真偽値を返す。
        /// </summary>
        /// <param name="name"></param>
        /// <param name="faultAction"></param>
        /// <param name="indispenseWhenActive"></param>
        /// <returns></returns>
        private bool validFaultAction(string name, XElement faultAction, bool indispenseWhenActive) {
            Logging.DebugBegan();
            bool result = true;
            // Inactive actions are never checked. indispenseWhenActive adds a required-ProgramPath
            // check that only SkipAction uses.
            if (!faultAction.Element(XE_IS_ACTIVE).Value.Equals("true")) return result;
            if (indispenseWhenActive && faultAction.Element("ProgramPath").Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty)) {
                result = this.getInvalidSettingMessage("10202401", this._name, "Any", name);
            }
            var arguments = getProgramArguments(faultAction);
            bool hasArgs = false;
            foreach (var item in arguments) {
                if (!string.IsNullOrEmpty(item.Value)) {
                    hasArgs = true;
                    break;
                }
            }
            if (hasArgs && string.IsNullOrEmpty(faultAction.Element("ProgramPath").Value.Trim(XsdAccess.WhiteSpaceCollapse))) {
                result = this.getInvalidSettingMessage("10202305", this._name, name, "FaultActionProgramPath");
            }
            return result;
        }
        /// <summary>
        /// ComのNoReceiveFileActionの妥当性チェック
        /// </summary>
        /// <param name="name"></param>
        /// <param name="noReceiveFileAction"></param>
        /// <returns></returns>
        private bool validNoReceiveFileAction(string name, XElement noReceiveFileAction) {
            Logging.DebugBegan();
            bool result = true;
            if (noReceiveFileAction == null) return result;
            if (!noReceiveFileAction.Element(XE_IS_ACTIVE).Value.Equals("true")) return result;
            var arguments = getProgramArguments(noReceiveFileAction);
            bool hasArgs = false;
            foreach (var item in arguments) {
                if (!string.IsNullOrEmpty(item.Value)) {
                    hasArgs = true;
                    break;
                }
            }
            if (hasArgs && string.IsNullOrEmpty(noReceiveFileAction.Element("ProgramPath").Value.Trim(XsdAccess.WhiteSpaceCollapse))) {
                result = this.getInvalidSettingMessage("10202357", this._name, name, "NoReceiveFileActionProgramPath");
            }
            return result;
        }

        /// <summary>
        /// ApplicationUnitのとき、IsActive, ProgramPath の値の妥当性チェック
        /// ApplicationUnitのとき、障害時処理、エラー時、
        /// ジョブ未実行時の妥当性もチェック
        /// </summary>
        /// <returns></returns>
        public bool ValidUserApplication() {
            Logging.DebugBegan();
            bool result = true;

            string type = string.Empty;
            string name = string.Empty;
            string key = string.Empty;
            System.Collections.Generic.IEnumerable<XElement> arguments = null;
            int num = 0;

            // ApplicationUnitを簡単に取れるように
            XNamespace xsi = "http://www.w3.org/2001/XMLSchema-instance";
            XName xsitype = xsi + "type";
            var xes = from c1 in _xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                      where c1.Attribute(xsitype).Value.Equals(typeof(UserProgram).Name)
                      select c1;
            foreach (var ele in xes) {
                type = ele.Element("ApplicationType").Value.Trim(XsdAccess.WhiteSpaceCollapse);
                name = ele.Element(X_NAME).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                // 動作フラグが有効?
                if (ele.Element(XE_IS_ACTIVE).Value.Equals("true")) {
                    key = X_NAME;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, ele.Element(X_NAME).Value, key);

                    key = "ProgramPath";
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, name, key);

                    arguments = getProgramArguments(ele);

                    key = "IndexOfInput";
                    if (Int32.TryParse(ele.Element(key).Value, out num)) {
                        // The index may equal the argument count but not exceed it. For example, 3
                        // arguments allow IndexOfInput up to 3. Values that fail to parse are not
                        // checked.
                        if (arguments.Count() < num)
                            result = this.getInvalidSettingMessage("10202451", this._name, type, name, num.ToString(), arguments.Count().ToString());
                    }
                    key = "IndexOfOutput";
                    if (Int32.TryParse(ele.Element(key).Value, out num)) {
                        if (arguments.Count() < num)
                            result = this.getInvalidSettingMessage("10202452", this._name, type, name, num.ToString(), arguments.Count().ToString());
                    }

                    key = "FaultAction";
                    if (!this.validFaultAction(name, ele.Element(key), false))
                        result = false;
                }
            }
            return result;
        }
        /// <summary>
        /// ApplicationUnitのとき、IsActive, ProgramPath の値の妥当性チェック
        /// Reportのとき、IsActive, Destinition の値の妥当性チェック
        /// ApplicationUnitのとき、障害時処理、エラー時、
        /// ジョブ未実行時の妥当性もチェック
        /// </summary>
        /// <returns></returns>
        public bool ValidAnyApplication() {
            Logging.DebugBegan();
            bool result = true;

            string type = string.Empty;
            string name = string.Empty;
            string key = string.Empty;

            // ApplicationUnitを簡単に取れるように
            XNamespace xsi = "http://www.w3.org/2001/XMLSchema-instance";
            XName xsitype = xsi + "type";
            var xes = from c1 in _xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                      where c1.Attribute(xsitype).Value.Equals(typeof(Any).Name)
                      select c1;
            foreach (var ele in xes) {
                type = ele.Element("ApplicationType").Value.Trim(XsdAccess.WhiteSpaceCollapse);
                name = ele.Element(X_NAME).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                // 動作フラグが有効?
                if (ele.Element(XE_IS_ACTIVE).Value.Equals("true")) {
                    key = X_NAME;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, ele.Element(X_NAME).Value, key);

                    key = "SettingPath";
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, name, key);
                    key = "FaultAction";
                    if (!this.validFaultAction(name, ele.Element(key), false))
                        result = false;
                    key = "SkipAction";
                    if (!this.validFaultAction(name, ele.Element(key), true))
                        result = false;

                    if (!this.ValidChildAnyApplication(ele))
                        result = false;
                }
            }
            return result;
        }
        /// <summary>
        /// Any.ChildAny の妥当性チェック
        /// </summary>
        /// <param name="anyElement"></param>
        /// <returns></returns>
        public bool ValidChildAnyApplication(XElement anyElement) {
            Logging.DebugBegan();
            bool result = true;

            string type = string.Empty;
            string name = string.Empty;
            string key = string.Empty;

            // ApplicationUnitを簡単に取れるように
            var xes = from c1 in anyElement.Elements("ChildAny")
                      select c1;
            foreach (var eleChildAny in xes) {
                type = eleChildAny.Element("Any").Element("ApplicationType").Value.Trim(XsdAccess.WhiteSpaceCollapse);
                name = eleChildAny.Element("Any").Element(X_NAME).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                // 動作フラグが有効?
                if (eleChildAny.Element("Any").Element(XE_IS_ACTIVE).Value.Equals("true")) {
                    key = X_NAME;
                    if (eleChildAny.Element("Any").Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name,
                            eleChildAny.Element("Any").Element(X_NAME).Value, key);
                    key = "SettingPath";
                    if (eleChildAny.Element("Any").Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, name, key);
                    key = "FaultAction";
                    if (!this.validFaultAction(name, eleChildAny.Element("Any").Element(key), false))
                        result = false;
                    key = "SkipAction";
                    if (!this.validFaultAction(name, eleChildAny.Element("Any").Element(key), true))
                        result = false;
                }
            }
            return result;
        }
        /// <summary>
        /// ApplicationUnitのとき、IsActive, ProgramPath の値の妥当性チェック
        /// Comのとき、IsActive, User, File の値の妥当性チェック
        /// ApplicationUnitのとき、障害時処理、エラー時、
        /// ジョブ未実行時の妥当性もチェック
        /// </summary>
        /// <returns></returns>
        public bool ValidComApplication() {
            Logging.DebugBegan();
            bool result = true;

            string type = string.Empty;
            string name = string.Empty;
            string key = string.Empty;

            // ApplicationUnitを簡単に取れるように
            XNamespace xsi = "http://www.w3.org/2001/XMLSchema-instance";
            XName xsitype = xsi + "type";
            var xes = from c1 in _xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                      where _comApplications.Contains(c1.Attribute(xsitype).Value)
                      select c1;
            foreach (var ele in xes) {
                type = ele.Element("ApplicationType").Value.Trim(XsdAccess.WhiteSpaceCollapse);
                name = ele.Element(X_NAME).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                // 動作フラグが有効?
                if (ele.Element(XE_IS_ACTIVE).Value.Equals("true")) {
                    key = X_NAME;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, ele.Element(X_NAME).Value, key);

                    key = X_USER;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, name, key);

                    key = X_FILE;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, name, key);

                    key = "FaultAction";
                    if (!this.validFaultAction(name, ele.Element(key), false))
                        result = false;

                    key = "NoReceiveFileAction";
                    if (!this.validNoReceiveFileAction(name, ele.Element(key)))
                        result = false;

                    // Missing communication or file settings are reported only when the unit's own
                    // fields passed. The loop stops at the first failure.
                    if (!result) break;

                    if (_xdCom == null) {
                        // 送受信設定が見つからないとき
                        result = this.getInvalidSettingMessage("10202350", this._name, ApplicationTypes.Jxc, name);
                        break;
                    }
                    if (_xeFile == null) {
                        // 送受信ファイル設定が送受信設定に無いとき
                        result = this.getInvalidSettingMessage("10202351", this._name, ApplicationTypes.Jxc, name);
                        break;
                    }
                }
            }
            return result;
        }
        /// <summary>
        /// Mergeの IsActive, ExecType, MailTo の値の妥当性チェック
        /// </summary>
        /// <returns></returns>
        public bool ValidMergeApplication() {
            Logging.DebugBegan();
            bool result = true;

            string type = string.Empty;
            string name = string.Empty;
            string key = string.Empty;

            // ApplicationUnitを簡単に取れるように
            XNamespace xsi = "http://www.w3.org/2001/XMLSchema-instance";
            XName xsitype = xsi + "type";
            var xes = from c1 in _xdAf.Root.Element(XE_SEQ).Element(XE_AP).Elements(XE_AU)
                      where c1.Attribute(xsitype).Value.Equals(typeof(Merge).Name)
                      select c1;
            foreach (var ele in xes) {
                type = ele.Element("ApplicationType").Value.Trim(XsdAccess.WhiteSpaceCollapse);
                name = ele.Element(X_NAME).Value.Trim(XsdAccess.WhiteSpaceCollapse);
                // 動作フラグが有効?
                if (ele.Element(XE_IS_ACTIVE).Value.Equals("true")) {
                    key = X_NAME;
                    if (ele.Element(key).Value.Trim(XsdAccess.WhiteSpaceCollapse).Equals(string.Empty))
                        result = this.getInvalidSettingMessage("10202300", this._name, ele.Element(X_NAME).Value, key);
                }
            }
            return result;
        }

        /// <summary>
        /// 基本設定と送受信設定の妥当性チェック
        /// </summary>
        /// <returns></returns>
        public bool Validate(XDocument index) {
            Logging.DebugBegan();
            bool result = true;
            // The order matters: IsOrderValid must pass before IsSequenceValid reads units by
            // position, and each step runs only while the previous steps passed, so at most one
            // message group is raised.
            result = this.IsOrderValid();
            if (result) result = this.ContainsActive();
            if (result) result = !this.IsComDuplex(index);
            if (result) result = this.ValidUserApplication();
            if (result) result = this.ValidAnyApplication();
            if (result) result = this.ValidComApplication();
            if (result) result = this.ValidMergeApplication();
            if (result) result = this.IsSequenceValid();
            return result;
        }
        /// <summary>
        /// AfpSetting
        /// </summary>
        public AfpDa(string name)
            : this() {
            Logging.DebugBegan();

            this.GetInvalidSettingMessage = null;
            this._name = name;
            this._xdAf = null;
            this._xdCom = null;
            this._isTransmissionActive = false;
            this._protocol = string.Empty;
            this._user = string.Empty;
            this._file = string.Empty;
            this._sendOrReceive = string.Empty;

            initializeAf();

            // Only flows with an active Jxc or Zgn unit load communication settings; empty
            // protocol stays empty.
            if (this._protocol.Equals(XA_TYPE_JXC)) {
                initializeJx();
            }
            else if (this._protocol.Equals(XA_TYPE_ZGN)) {
                initializeZc();
            }
        }
        #endregion

        /// <summary>
        /// インデックスから該当のものを除外したうえで他と重複しているかどうかを返す。
        /// </summary>
        public static bool IsStored(string name, string protocol, string user, string file, string sendOrReceive, XDocument index) {
            Logging.DebugBegan();
            bool result = false;
            // Flows without user or file are never duplicates. The flow's own name is excluded so
            // that it does not match itself.
            if (user.Equals(string.Empty) || file.Equals(string.Empty)) {
                return result;
            }
            var matched = index.Element(X_ROOT)
                .Elements(X_ELEMENT)
                .Where(c => c.Element(X_NAME).Value.Equals(name) == false &&
                    c.Element(X_PROTOCOL).Value.ToLower().Equals(protocol.ToLower()) &&
                    c.Element(X_USER).Value.Equals(user) &&
                    c.Element(X_FILE).Value.Equals(file) &&
                    c.Element(X_SOR).Value.ToLower().Equals(sendOrReceive.ToLower())
                );

            if (0 < matched.Count()) {
                result = true;
            }
            return result;

        }

        private readonly static string[] _afpSchemaNames = new string[] {
            XsdAccess.GetIndexValue("XsdSimple"),
            XsdAccess.GetIndexValue("XsdApplicationFlowBase"),
            XsdAccess.GetIndexValue("XsdApplicationFlow") };
        /// <summary>
        /// シーケンスで使われているアプリケーションの順序に使用
        /// </summary>
        protected enum OrderOfApplication {
            /// <summary>
            /// Each value is a zero-based position inside Sequence/Applications. IsSequenceValid
            /// reads IsActive by these indexes, which only lines up with the unit order because
            /// IsOrderValid runs before it in Validate.
            /// </summary>
            PreUser = 0,
            PreTranslate = 1,
            Com = 2,
            PostTranslate = 3,
            Merge = 4,
            PostUser = 5,
        }
        /// <summary>
        /// Expected xsi:type of each ApplicationUnit by position, indexed by OrderOfApplication, so
        /// the enum values and this array must stay in step. Slot 2 holds Com's type name, but
        /// IsOrderValid never compares slot 2 against it; it accepts Jxc or Zgn there instead. A
        /// flow must have exactly six units for IsOrderValid to pass.
        /// </summary>
        private readonly static string[] _applicationOrder = new string[] {
            typeof(UserProgram).Name,
            typeof(Any).Name,
            typeof(Com).Name,
            typeof(Any).Name,
            typeof(Merge).Name,
            typeof(UserProgram).Name
        };
    }
}
