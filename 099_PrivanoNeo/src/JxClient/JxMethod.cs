/*
 * Runs one JX SOAP session for a send or receive job and reports how it ended. Execute resets the
 * result fields and builds a fresh Net for the session. It then raises Started, checks the
 * required settings and calls the overridable executeSoapSession, which derived classes extend to
 * make the actual requests. The Net is disposed in a finally block, and one of Terminated,
 * EndedNormally or EndedAbnormally is raised. Abort may be called from another thread: it sets a
 * volatile flag and cancels the current HTTP request, and derived loops poll that flag through
 * isTerminatedSession and sleepInterval. The protected helpers keep the last result, error level
 * and HTTP status, parse response XML and write execution-history records tagged with the current
 * ReturnCode.
 */
using System;
using System.IO;
using System.Text;
using System.Threading;
using System.Xml;

namespace Privano.Neo.JxClient
{
    /// <summary>SOAP 要求の種類（テンプレートと SOAPAction）。</summary>
    public enum SoapElements { GetDocument, ConfirmDocument, PutDocument }

    /// <summary>通信失敗の後の扱い：再試行しない、回数を数えて再試行、数えずに新しい要求。</summary>
    public enum RolesToRetry { None, ForCount, TryNewRequest }

    /// <summary>
    /// JX 手順のメソッド（送信 Send、受信 Receive）の基底（098 が使い、Receive / Send が継承）。
    /// Execute で SOAP セッションを一回行い、開始・正常終了・異常終了・中止をイベントで知らせます。
    /// </summary>
    public class JxMethod : JxLogging
    {
        #region 定数
        /// <summary>SOAP テンプレートを置いた埋め込みリソースのフォルダ（Privano.Neo.JxClient.Soap.*）。</summary>
        protected const string SOAP_TEMPLATES_RESOURCE = "JxClient.Soap";
        /// <summary>
        /// Names of the template resources inside the SOAP_TEMPLATES_RESOURCE folder; readTemplate
        /// loads one by name.
        /// </summary>
        protected const string SOAP_GETDOCUMENT_RESOURCE = "GetDocument.xml";
        protected const string SOAP_GETDOCUMENT_OPTIONAL_RESOURCE = "GetDocumentOptional.xml";
        protected const string SOAP_CONFIRMDOCUMENT_RESOURCE = "ConfirmDocument.xml";
        protected const string SOAP_PUTDOCUMENT_RESOURCE = "PutDocument.xml";
        /// <summary>NeoAfp から起動されたときの -Starter の値。</summary>
        protected const string STARTER_TYPE_AFP = "AFP";
        /// <summary>プロトコル名（ログ・受信ファイル情報に渡す値）。</summary>
        protected new readonly string PROTOCOL = JxLogging.PROTOCOL;
        #endregion

        #region フィールド
        /// <summary>
        /// Created in initialize; HasPropertyError checks its HostUrl, SelfUri and UserUri before
        /// any request is made.
        /// </summary>
        protected HttpParameters httpParameters;
        /// <summary>
        /// Replaced by a new Net at the start of every Execute and disposed at its end; Abort reads
        /// it from another thread through a local copy.
        /// </summary>
        protected Net net;
        protected string user = string.Empty;
        protected string file = string.Empty;
        protected Common.SendOrReceive sendOrReceive = Common.SendOrReceive.Unknow;
        /// <summary>
        /// Encoding used by readTemplate to decode the template resources.
        /// </summary>
        protected Encoding transmissionEncoding = Encoding.UTF8;
        /// <summary>
        /// Created inside Execute's try block, so a failure while creating or cleaning it is
        /// reported as an unhandled error.
        /// </summary>
        protected MessageIDFile messageIdFile;

        /// <summary>
        /// Last outcome of the session. It is reset by clearResultVariables and otherwise changed
        /// through setResult, so code, message, level and HTTP status are updated together.
        /// </summary>
        protected Common.ResultCode lastResultCode = Common.ResultCode.Success;
        protected Common.ErrorLevel lastErrorLevel = Common.ErrorLevel.None;
        protected string lastResultMessage = string.Empty;
        protected string lastHttpStatus = string.Empty;
        /// <summary>
        /// Copied from Net.RoleToRetry after a failed attempt; ForCount lets a derived loop retry
        /// up to a configured count.
        /// </summary>
        protected RolesToRetry roleToRetry = RolesToRetry.None;

        protected string soapSoapFault = string.Empty;
        protected string soapFaultFaultcode = string.Empty;
        protected string soapFaultFaultstring = string.Empty;
        protected string soapFaultDetail = string.Empty;

        /// <summary>実行履歴に書く文書のメッセージID。</summary>
        protected string executeMessageId = string.Empty;
        /// <summary>
        /// Message ids and texts stored by setExecChild and setExecParent.
        /// </summary>
        protected string executeMessageIdOfChildren = string.Empty;
        protected string[] executeMessagesOfChildren = new string[0];
        protected string executeMessageIdOfParent = string.Empty;
        protected string[] executeMessagesOfParent = new string[0];

        /// <summary>
        /// Written by Abort on another thread and read by the session thread, hence volatile;
        /// Execute clears it when it starts.
        /// </summary>
        private volatile bool isAborted;
        #endregion

        #region イベント
        public event EventHandler Started;
        public event EventHandler EndedNormally;
        public event EventHandler EndedAbnormally;
        public event EventHandler Terminated;
        #endregion

        #region プロパティ
        /// <summary>
        /// Null is stored as an empty string, so user and file are never null when they are passed
        /// to setFixedVariables.
        /// </summary>
        public string User { get { return user; } set { user = value ?? string.Empty; } }
        public string File { get { return file; } set { file = value ?? string.Empty; } }
        public Common.SendOrReceive SendOrReceive { get { return sendOrReceive; } set { sendOrReceive = value; } }
        public HttpParameters HttpParameters { get { return httpParameters; } set { httpParameters = value; } }
        /// <summary>送信する文書のメッセージID（-MessageID）。空なら送信時に作ります。</summary>
        public string MessageID { get; set; }
        /// <summary>送受信するデータファイル名（ログ・画面用、カンマ区切り）。</summary>
        public string TransmissionDataFiles { get; set; }
        public Common.IsDuplicateExitCode IsDuplicateExitCode { get; set; }
        public string Starter { get; set; }
        public Common.ReturnCode ReturnCode { get; set; }
        public string CommandLineString { get; set; }
        public Common.ResultCode LastResultCode { get { return lastResultCode; } }
        public Common.ErrorLevel LastErrorLevel { get { return lastErrorLevel; } }
        public string LastResultMessage { get { return lastResultMessage; } }
        public string LastHttpStatus { get { return lastHttpStatus; } }
        #endregion

        #region コンストラクタ
        public JxMethod()
        {
            initialize();
        }

        public JxMethod(Logging instance)
            : base(instance)
        {
            initialize();
        }

        /// <summary>
        /// Sets the string properties to empty rather than null and the return code to Success. A
        /// derived class's own initialize runs after this one, because the base constructor runs
        /// first.
        /// </summary>
        private void initialize()
        {
            httpParameters = new HttpParameters();
            MessageID = string.Empty;
            TransmissionDataFiles = string.Empty;
            Starter = string.Empty;
            CommandLineString = string.Empty;
            IsDuplicateExitCode = Common.IsDuplicateExitCode.Off;
            ReturnCode = Common.ReturnCode.Success;
        }
        #endregion

        #region 公開メソッド
        /// <summary>送受信するデータファイル名を返します（受信は受信パラメータのファイル名をカンマでつなぎます）。</summary>
        public virtual string GetTransmissionFiles()
        {
            // An instance that is not a Receive, or a Receive without parameters, returns
            // TransmissionDataFiles instead.
            Receive receive = this as Receive;
            if (receive == null || receive.Parameters == null) return TransmissionDataFiles ?? string.Empty;
            StringBuilder names = new StringBuilder();
            foreach (ReceiveDocumentParameters p in receive.Parameters.Values)
            {
                // A comma goes before every name except the first: parameters named a.xml and
                // b.xml give "a.xml,b.xml", and an empty collection gives an empty string.
                if (names.Length > 0) names.Append(",");
                names.Append(p.ReceiveDataFileName);
            }
            return names.ToString();
        }

        /// <summary>SOAP セッションを一回行います。終わりに EndedNormally / EndedAbnormally / Terminated のどれかを起こします。</summary>
        public void Execute()
        {
            Logging.DebugBegan();
            // Cleared first so that an Abort left over from an earlier run does not end this one
            // at once.
            isAborted = false;
            createLoggingInstance();
            // The fixed variables for log records are taken from the current user, file and
            // transmission file names before any record is written.
            setFixedVariables(user, file, sendOrReceive, GetTransmissionFiles());
            clearResultVariables();
            // A new Net for each run gives the session its own temporary receive file, which
            // Dispose in the finally block deletes.
            net = new Net(httpParameters);
            raise(Started);
            try
            {
                messageIdFile = new MessageIDFile(SucceedingLog);
                messageIdFile.CleanupMessageIDFile();
                // A missing setting is logged by setResult and then recorded as a failed
                // execution; no request is made.
                if (HasSoapPropertyError())
                {
                    ReturnCode = Common.ReturnCode.ErrorWithDetailOfPCCommunication;
                    putFailure(Logging.ExecuteAttributeType.Non, "20101866", new string[] { httpParameters.HostUrl });
                }
                else
                {
                    executeSoapSession();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                // Any exception that escapes the session becomes a Fatal result at SystemError
                // level with the UnhandledError return code.
                setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.SystemError);
                ReturnCode = Common.ReturnCode.UnhandledError;
                putError("20101131", new string[] { ex.Message });
            }
            finally
            {
                net.Dispose();
            }
            // Terminated takes precedence, so an aborted run is reported as terminated whatever
            // its return code. Otherwise a Success return code counts as normal, and so does a
            // non-Success code when the last error level is at or below Warn in the enum's order.
            if (isAborted) raise(Terminated);
            else if (ReturnCode == Common.ReturnCode.Success || lastErrorLevel <= Common.ErrorLevel.Warn) raise(EndedNormally);
            else raise(EndedAbnormally);
        }

        /// <summary>実行中のセッションを中止します（別スレッドから呼べます）。</summary>
        public void Abort()
        {
            Logging.DebugBegan();
            isAborted = true;
            // The flag is set before the request is cancelled, so a retry loop that polls it stops
            // even when no request is in flight. The local copy means the null check and the call
            // use the same Net.
            Net current = net;
            if (current != null) current.Abort();
        }
        #endregion

        #region 派生クラスが使うメソッド
        /// <summary>既定のイベントハンドラ（何もしない）を登録します。</summary>
        protected virtual void setDefaultEvents()
        {
            // These no-op handlers keep each event non-null; raise also tolerates null.
            Started += onDefault;
            EndedNormally += onDefault;
            EndedAbnormally += onDefault;
            Terminated += onDefault;
        }

        private void onDefault(object sender, EventArgs e) { }

        private void raise(EventHandler handler)
        {
            if (handler != null) handler(this, EventArgs.Empty);
        }

        /// <summary>セッションの始めの処理。結果を初期化します。</summary>
        protected virtual void executeSoapSession()
        {
            Logging.DebugBegan();
            // Derived overrides call this first, so each session starts from a Success result and
            // return code.
            clearResultVariables();
            ReturnCode = Common.ReturnCode.Success;
        }

        protected virtual void clearResultVariables()
        {
            lastResultCode = Common.ResultCode.Success;
            lastErrorLevel = Common.ErrorLevel.None;
            lastResultMessage = string.Empty;
            lastHttpStatus = string.Empty;
            roleToRetry = RolesToRetry.None;
        }

        /// <summary>通信に要る設定（接続先、自他の URI）が無いとき true。</summary>
        protected bool HasPropertyError()
        {
            // Stops at the first missing setting, so only that one is logged: with HostUrl and
            // SelfUri both empty, only HostUrl is reported.
            if (string.IsNullOrEmpty(httpParameters.HostUrl)) { setResult("HostUrl"); return true; }
            if (string.IsNullOrEmpty(httpParameters.SelfUri)) { setResult("SelfUri"); return true; }
            if (string.IsNullOrEmpty(httpParameters.UserUri)) { setResult("UserUri"); return true; }
            return false;
        }

        /// <summary>
        /// Derived classes extend this with their own required settings; Execute calls it before
        /// executeSoapSession.
        /// </summary>
        protected virtual bool HasSoapPropertyError()
        {
            return HasPropertyError();
        }

        /// <summary>設定の無いプロパティを結果にします。</summary>
        protected void setResult(string propertyName)
        {
            // Logs the missing name, then sets a Failure result at Error level with a message
            // naming it.
            putError("20101009", new string[] { propertyName });
            setResult(Common.ResultCode.Failure, string.Format("{0} が設定されていません。", propertyName), Common.ErrorLevel.Error);
        }

        protected void setResult(Common.ResultCode resultCode, string message, Common.ErrorLevel errorLevel)
        {
            // Passes lastHttpStatus back in, so the stored HTTP status stays as it was.
            setResult(resultCode, message, errorLevel, lastHttpStatus);
        }

        protected void setResult(Common.ResultCode resultCode, string message, Common.ErrorLevel errorLevel, string httpStatus)
        {
            Logging.Debug(string.Format("結果 {0} {1} {2} {3}", resultCode, errorLevel, httpStatus, message));
            lastResultCode = resultCode;
            // A null message or status is stored as an empty string.
            lastResultMessage = message ?? string.Empty;
            lastErrorLevel = errorLevel;
            lastHttpStatus = httpStatus ?? string.Empty;
        }

        protected void setExecChild(string logId, string[] messages)
        {
            executeMessageIdOfChildren = logId;
            executeMessagesOfChildren = messages;
        }

        protected void setExecParent(string logId, string[] messages)
        {
            executeMessageIdOfParent = logId;
            executeMessagesOfParent = messages;
        }

        /// <summary>中止が求められていれば結果を Skip にして true を返します。</summary>
        protected bool isTerminatedSession()
        {
            // Returns false without touching the result when no abort was requested; otherwise
            // records Skip at Warn level, which Send turns into a Terminated return code.
            if (!isAborted) return false;
            setResult(Common.ResultCode.Skip, "中止しました。", Common.ErrorLevel.Warn);
            return true;
        }

        /// <summary>中止を見ながら待ちます。</summary>
        protected void sleepInterval(int milliseconds)
        {
            // Sleeps in slices of at most 100 ms and checks the abort flag between slices: 250 ms
            // sleeps 100, 100 and 50, and zero or a negative value does not sleep at all.
            for (int waited = 0; waited < milliseconds && !isAborted; waited += 100)
            {
                Thread.Sleep(Math.Min(100, milliseconds - waited));
            }
        }

        protected void putSuccess(Logging.ExecuteAttributeType attribute, string logId, string[] messages)
        {
            // ExecuteStatus must be set before putExecution, which writes the record.
            SucceedingLog.ExecuteStatus = Logging.ExecuteStatusType.Success;
            putExecution(attribute, logId, messages);
        }

        protected void putFailure(Logging.ExecuteAttributeType attribute, string logId, string[] messages)
        {
            SucceedingLog.ExecuteStatus = Logging.ExecuteStatusType.Failure;
            putExecution(attribute, logId, messages);
        }

        protected void putCancel()
        {
            SucceedingLog.ExecuteStatus = Logging.ExecuteStatusType.Cancel;
            putExecution(Logging.ExecuteAttributeType.Non, "20101790", new string[0]);
        }

        /// <summary>実行履歴ログ（固定変数：プロトコル、利用者、ファイル、データファイル名 + 可変文）。</summary>
        protected void putExecution(Logging.ExecuteAttributeType attribute, string logId, string[] messages)
        {
            messages = messages ?? new string[0];
            SucceedingLog.ExecuteAttribute = attribute;
            SucceedingLog.ExecuteDateTime = DateTime.Now;
            // The record carries the current ReturnCode as a number, so callers set ReturnCode
            // before logging.
            SucceedingLog.ExecuteID = ((int)ReturnCode).ToString();
            SucceedingLog.ExecuteMessageID = logId;
            SucceedingLog.ExecuteTransaction = Logging.ExecuteTransactionType.Connect;
            SucceedingLog.ExecuteReExecute = true;
            // Holds the protocol, an empty middle field and the transmission file names, for
            // example "<protocol>,,a.xml".
            SucceedingLog.ExecuteExtend1 = string.Format("{0},,{1}", PROTOCOL, GetTransmissionFiles());
            SucceedingLog.ExecuteExtend2 = CommandLineString;
            try
            {
                // Fixed variables come first, then the caller's messages; with no messages, the
                // record holds only the fixed variables.
                string[] all = new string[fixedVariables.Length + messages.Length];
                fixedVariables.CopyTo(all, 0);
                messages.CopyTo(all, fixedVariables.Length);
                SucceedingLog.ExecuteAppend(all);
            }
            catch (Exception ex)
            {
                // A failed write goes only to the debug log and does not interrupt the session.
                Logging.DebugException(ex);
            }
        }

        protected void putRequestLog(SoapElements element)
        {
            // Reads Net's last status and message, so it must run after the failing Net call and
            // before the next one.
            Logging.Debug(string.Format("要求 {0} {1}: {2} {3}", element, httpParameters.HostUrl, net.LastHttpStatus, net.LastResultMessage));
        }

        protected void putResponseLog(SoapElements element, Response response)
        {
            Logging.Debug(string.Format("応答 {0} {1}: {2} {3}", element, httpParameters.HostUrl, net.LastHttpStatus, net.LastResultMessage));
        }

        /// <summary>名前（接頭辞つきも可）の最初の要素の文字列。無ければ null。</summary>
        protected string parseDocumentElement(XmlDocument document, string name)
        {
            // GetElementsByTagName matches the qualified name, so "soap:Fault" matches only
            // elements written with that prefix.
            XmlNodeList nodes = document.GetElementsByTagName(name);
            if (nodes.Count == 0)
            {
                // 接頭辞なしの名前は、どの名前空間の要素にも当てます。
                foreach (XmlElement element in document.GetElementsByTagName("*"))
                {
                    // A name containing a colon never matches here, so a prefixed name that is
                    // absent from the document returns null.
                    if (name.IndexOf(':') < 0 && element.LocalName.Equals(name)) return element.InnerText;
                }
                return null;
            }
            // Only the first match in document order is used; InnerText joins all of its
            // descendant text.
            return nodes[0].InnerText;
        }

        protected string parseDocumentElement(XmlDocument document, string name, string defaultValue)
        {
            // A missing element gives defaultValue, but an element that is present and empty gives
            // an empty string.
            return parseDocumentElement(document, name) ?? defaultValue;
        }

        /// <summary>テンプレートの埋め込みリソースを文字列で読みます。</summary>
        protected string readTemplate(string name)
        {
            // Reads the whole template as text; disposing the reader also closes the resource
            // stream.
            using (StreamReader reader = new StreamReader(Utility.GetSchemaStream(SOAP_TEMPLATES_RESOURCE, name), transmissionEncoding))
            {
                return reader.ReadToEnd();
            }
        }
        #endregion
    }
}
