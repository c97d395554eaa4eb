/*
 * Sends one data file to the JX server as a PutDocument SOAP request and records the outcome.
 * executeSoapSession builds the request from the embedded template with the file's bytes in Base64
 * and posts it through the Net that Execute created, retrying connection failures up to the
 * configured count. It then parses the reply for a SOAP Fault or a PutDocumentResult of true. Only
 * when the server accepts the document does afterSending back up and optionally delete the data
 * file. Aborted, failed and successful runs are each written to the execution history, and
 * ResultData receives the format, document, file and compression values.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// JX 手順の送信（098 Parameters の設定を使い、Receive と同じ流れ）。
    /// データファイルを Base64 にして PutDocument で送り、送信後にバックアップ・送信ファイル削除を行います。
    /// </summary>
    public class Send : JxMethod
    {
        #region プロパティ
        public string FormatType { get; set; }
        public string DocumentType { get; set; }
        public string DataFileName { get; set; }
        /// <summary>データの圧縮形式（MIME タイプ、例 application/zip）。データはそのまま送り、種類だけを知らせます。</summary>
        public string CompressType { get; set; }
        public bool IsDeleteSendFile { get; set; }
        public bool IsDataBackup { get; set; }
        public Common.BackupFileNameType BackupFileNameType { get; set; }
        public string BackupFileName { get; set; }
        public string SaveFolderName { get; set; }
        public string Extension { get; set; }
        #endregion

        /// <summary>送った文書のメッセージID。</summary>
        protected string putMessageId = string.Empty;

        public Send()
        {
            initialize();
        }

        public Send(Logging instance)
            : base(instance)
        {
            initialize();
            // Uses the given logger for execution records and initializes ResultData here; with
            // the parameterless constructor, executeSoapSession does that instead.
            this.SucceedingLog = instance;
            ResultData.Initialize();
        }

        /// <summary>
        /// Runs after the base class's initialize. It fixes the direction to Send, registers no-op
        /// event handlers and defaults the backup naming to TypeA.
        /// </summary>
        private void initialize()
        {
            Logging.DebugBegan();
            setDefaultEvents();
            FormatType = DocumentType = DataFileName = CompressType = string.Empty;
            BackupFileName = SaveFolderName = Extension = string.Empty;
            BackupFileNameType = Common.BackupFileNameType.TypeA;
            sendOrReceive = Common.SendOrReceive.Send;
        }

        public override string GetTransmissionFiles()
        {
            // Send logs its single data file name instead of TransmissionDataFiles.
            return DataFileName ?? string.Empty;
        }

        /// <summary>
        /// Adds the two specification settings and the data file name to the base checks; the first
        /// missing setting is logged and checking stops there.
        /// </summary>
        protected override bool HasSoapPropertyError()
        {
            if (HasPropertyError()) return true;
            if (string.IsNullOrEmpty(httpParameters.UserSpecification)) { setResult("UserSpecification"); return true; }
            if (string.IsNullOrEmpty(httpParameters.SelfSpecification)) { setResult("SelfSpecification"); return true; }
            if (string.IsNullOrEmpty(DataFileName)) { setResult("DataFileName"); return true; }
            return false;
        }

        protected override void executeSoapSession()
        {
            Logging.DebugBegan();
            base.executeSoapSession();
            // Initializes ResultData on first use when the parameterless constructor was used.
            if (ResultData.Coms == null) ResultData.Initialize();
            ResultData.SetResultComSendBegin(DateTime.Now, user, sendOrReceive.ToString(), file, DataFileName);
            putInfo("20101040", new string[] { DataFileName });

            // NeoError stays as the return code on every failure path; it becomes Success only
            // after an accepted response, and Terminated on abort.
            ReturnCode = Common.ReturnCode.NeoError;
            string request = createPutDocumentMessage();
            // If building the request failed (template or data file unreadable), a non-Success
            // result is already set, so no request is sent and the failure branch below logs it.
            if (lastResultCode == Common.ResultCode.Success)
            {
                byte[] buffer = Encoding.UTF8.GetBytes(request);
                // errRetryCnt counts retries, not attempts. With ErrorRetryCount 2, a connection
                // failure is tried three times: counts 1 and 2 sleep and retry, and count 3
                // breaks. With 0, there is only one attempt.
                for (int errRetryCnt = 0; ; )
                {
                    // Checked before every attempt, including after a retry sleep that an Abort
                    // cut short.
                    if (isTerminatedSession()) break;
                    // Each attempt starts clean, so a failure from the previous attempt does not
                    // linger.
                    clearResultVariables();
                    net.WebRequest(SoapElements.PutDocument, buffer);
                    if (net.LastResultCode == Common.ResultCode.Success)
                    {
                        Response response = new Response();
                        net.WebResponse(response);
                        if (net.LastResultCode == Common.ResultCode.Success)
                        {
                            // A transport success ends the loop even when the reply is a Fault or
                            // a rejection; parsePutDocumentResponse records that result and it is
                            // not retried.
                            parsePutDocumentResponse(response);
                            break;
                        }
                        putResponseLog(SoapElements.PutDocument, response);
                    }
                    else
                    {
                        putRequestLog(SoapElements.PutDocument);
                    }
                    // Failures of both the request and the response reach this point with Net's
                    // classification.
                    roleToRetry = net.RoleToRetry;
                    setResult(net.LastResultCode, net.LastResultMessage, net.LastErrorLevel, net.LastHttpStatus);
                    // A cancelled request (Skip) stops the loop at once.
                    if (lastResultCode == Common.ResultCode.Skip) break;
                    // Only connection-level failures are retried, and only when connection-error
                    // retry is switched on.
                    if (roleToRetry != RolesToRetry.ForCount || !httpParameters.IsConnectionErrorRetry) break;
                    errRetryCnt++;
                    if (httpParameters.ErrorRetryCount < errRetryCnt) break;
                    sleepInterval(httpParameters.ErrorRetryInterval);
                }
            }

            if (lastResultCode == Common.ResultCode.Skip)
            {
                ReturnCode = Common.ReturnCode.Terminated;
                // An abort writes a cancel record instead of a failure record.
                putCancel();
            }
            else if (lastResultCode != Common.ResultCode.Success)
            {
                // ReturnCode is still NeoError here, and the failure record carries it.
                putError("20101042", new string[] { httpParameters.HostUrl, lastResultMessage });
                putFailure(Logging.ExecuteAttributeType.Non, "20101741", new string[] { httpParameters.HostUrl, lastResultMessage });
            }
            else
            {
                ReturnCode = Common.ReturnCode.Success;
                // afterSending may lower ReturnCode to Warning before the success record is
                // written, and that record then carries Warning.
                afterSending();
                putSuccess(Logging.ExecuteAttributeType.Non, "20101740",
                    new string[] { httpParameters.HostUrl, putMessageId, FormatType, DocumentType, DataFileName });
            }
            ResultData.SetResultComSendEnd((int)ReturnCode, DateTime.Now);
            // Protocol items are filled on every outcome, at the positions given by JxcItems.
            ResultComProtocol protocol = new ResultComProtocol();
            protocol.Items[(int)Result.JxcItems.FormatType] = FormatType;
            protocol.Items[(int)Result.JxcItems.DocumentType] = DocumentType;
            protocol.Items[(int)Result.JxcItems.DataFileName] = DataFileName;
            protocol.Items[(int)Result.JxcItems.CompressType] = CompressType;
            ResultData.SetResultProtocol(protocol);
        }

        /// <summary>PutDocument の要求文書を作ります（データは Base64）。</summary>
        protected string createPutDocumentMessage()
        {
            Logging.DebugBegan();
            string message;
            string data;
            try
            {
                message = readTemplate(SOAP_PUTDOCUMENT_RESOURCE);
                // The whole file is read into memory and encoded; Base64 turns each 3 bytes into 4
                // characters, so 300 KB of data becomes 400 KB of text.
                data = Convert.ToBase64String(System.IO.File.ReadAllBytes(DataFileName));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                putError("20101041", new string[] { DataFileName, ex.Message });
                setResult(Common.ResultCode.Error, ex.Message, Common.ErrorLevel.Error);
                return string.Empty;
            }
            // A MessageID given by the caller is sent unchanged; otherwise a new one is made from
            // SelfUri and the file.
            putMessageId = string.IsNullOrEmpty(MessageID)
                ? MessageIDFile.CreateMessageID(httpParameters.SelfUri, Common.SendOrReceive.Send, file) : MessageID;
            message = message.Replace("%FromId%", httpParameters.SelfUri);
            message = message.Replace("%ToId%", httpParameters.UserUri);
            // Replace is case-sensitive, so %MessageId% and %messageId% are separate placeholders:
            // this one gets a new id made without the file, and the lower-case one gets
            // putMessageId.
            message = message.Replace("%MessageId%", MessageIDFile.CreateMessageID(httpParameters.SelfUri, Common.SendOrReceive.Send, string.Empty));
            // UTC time with a literal T, down to seconds, with no fraction or zone suffix.
            message = message.Replace("%MessageDateTime%", string.Format("{0:yyyy-MM-ddTHH:mm:ss}", DateTime.UtcNow));
            message = message.Replace("%messageId%", putMessageId);
            message = message.Replace("%senderId%", httpParameters.SelfSpecification);
            message = message.Replace("%receiverId%", httpParameters.UserSpecification);
            message = message.Replace("%formatType%", FormatType);
            message = message.Replace("%documentType%", DocumentType);
            message = message.Replace("%compressType%", CompressType);
            // The data goes in last, so the earlier replacements scan only the template and the
            // short values.
            return message.Replace("%data%", data);
        }

        /// <summary>PutDocumentResult（true で受付）または SOAP Fault を読みます。</summary>
        protected void parsePutDocumentResponse(Response response)
        {
            XmlDocument root = new XmlDocument();
            // With no resolver, external DTDs and entities named in the reply are not fetched.
            root.XmlResolver = null;
            try
            {
                // Body holds the byte array that WebResponse stored, because this Response had no
                // FileInfo target.
                using (MemoryStream stream = new MemoryStream((byte[])response.Body)) { root.Load(stream); }
            }
            catch (Exception ex)
            {
                putError("20101016", new string[] { ex.Message });
                setResult(Common.ResultCode.Failure, "SOAP文書エラー", Common.ErrorLevel.Error);
                return;
            }
            // A Fault is checked first and reported at Fatal level; its faultcode and detail
            // default to empty when they are absent.
            string fault = parseDocumentElement(root, "faultstring");
            if (fault != null)
            {
                soapFaultFaultcode = parseDocumentElement(root, "faultcode", string.Empty);
                soapFaultFaultstring = fault;
                soapFaultDetail = parseDocumentElement(root, "detail", string.Empty);
                putError("20101019", new string[] { httpParameters.HostUrl, soapFaultFaultcode, soapFaultFaultstring, soapFaultDetail });
                setResult(Common.ResultCode.Failure, fault, Common.ErrorLevel.Fatal);
                return;
            }
            string result = parseDocumentElement(root, "PutDocumentResult");
            // A missing or empty PutDocumentResult is an error. Any other value counts as accepted
            // only if it equals "true" after trimming and ignoring case, so " True " is accepted
            // while "false" or "1" is not.
            if (string.IsNullOrEmpty(result))
            {
                putError("20101013", new string[] { "PutDocumentResult" });
                setResult(Common.ResultCode.Failure, string.Format("応答文書に {0} 要素がありません。", "PutDocumentResult"), Common.ErrorLevel.Error);
            }
            else if (!result.Trim().ToLower().Equals("true"))
            {
                setResult(Common.ResultCode.Failure, "送信した文書をサーバーが受け付けませんでした。", Common.ErrorLevel.Error);
            }
        }

        /// <summary>送信後のバックアップ（TypeA: 名前どおり、TypeB: 保存フォルダに区分-利用者-ファイル-日時、TypeC: 拡張子を替えて）と送信ファイルの削除。</summary>
        protected void afterSending()
        {
            // A backup failure returns before the delete step, so the data file is kept; it sets a
            // BackupError result and a Warning return code.
            if (IsDataBackup)
            {
                try
                {
                    Helper helper = new Helper(SucceedingLog);
                    helper.Protocol = PROTOCOL;
                    helper.User = user;
                    helper.File = file;
                    helper.DataFiles = DataFileName;
                    // Any type other than TypeA and TypeB, including TypeC, takes the last branch.
                    if (BackupFileNameType == Common.BackupFileNameType.TypeA) helper.Backup(DataFileName, BackupFileName);
                    else if (BackupFileNameType == Common.BackupFileNameType.TypeB) helper.Backup(DataFileName, SaveFolderName, sendOrReceive, user, file, Extension);
                    else helper.Backup(DataFileName, DataFileName, Extension);
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                    setResult(Common.ResultCode.BackupError, ex.Message, Common.ErrorLevel.Critical);
                    ReturnCode = Common.ReturnCode.Warning;
                    return;
                }
            }
            if (IsDeleteSendFile)
            {
                try
                {
                    // A failed delete is logged and lowers the return code to Warning, but the
                    // result code stays Success.
                    System.IO.File.Delete(DataFileName);
                }
                catch (Exception ex)
                {
                    putError("20101043", new string[] { DataFileName, ex.Message });
                    ReturnCode = Common.ReturnCode.Warning;
                }
            }
        }
    }
}
