/*
 * Keeps process-wide state for one client run: the start time, the relation ID, a named mutex
 * shared between processes, and the latest operation and execution log entries. Each Put method
 * builds an XML record from the shared message table and keeps it in LastLog or LastExec for the
 * user interface. It then writes the same values through a new Logging object. The user, file and
 * direction come from Parameters at write time, so entries written before Parameters.Set carry its
 * defaults.
 */
using System;
using System.Threading;
using System.Xml.Linq;

namespace Privano.Neo.Zgn.Client
{
    /// <summary>
    /// NeoZgnClient の実行中ずっと持つ値（Flow / Exclusive / GraphicInterface が使う）：
    /// 起動日時、関連 ID、排他の Mutex、ログ ID、送受信の表示名、動作ログ・実行ログへの書き込み（最後の記録を UI に渡します）。
    /// </summary>
    public static class Residence
    {
        private const string MUTEX_NAME = "Privano.Neo.Zgn.Client.Exclusion";

        /// <summary>プロセスの起動日時。</summary>
        public static DateTime StartedDateTime { get; private set; } = DateTime.Now;
        /// <summary>通信の開始日時（起動日時）。</summary>
        public static DateTime StartDateTime { get { return StartedDateTime; } }
        /// <summary>終了日時（読んだ時刻）。</summary>
        public static DateTime EndDateTime { get { return DateTime.Now; } }
        public static string RelationId { get; private set; } = string.Empty;

        /// <summary>最後の実行ログ（LogDateTime, LogID = 戻り値, Message, Guidance）。</summary>
        public static XElement LastExec { get; private set; }
        /// <summary>最後の動作ログ（LogDateTime, LogID, Message, Guidance）。</summary>
        public static XElement LastLog { get; private set; }

        /// <summary>起動日時と利用者から関連 ID を作ります。</summary>
        public static void SetRelationId(DateTime started, string user)
        {
            // Joins the formatted start time, the user and the protocol name with hyphens.
            SetRelationId(string.Format("{0}-{1}-{2}", Common.FormatDateTime(Common.StatementsType.DateTimes, started), user, Resx.Index.Protocol));
        }

        /// <summary>AFP から渡された関連 ID を使います。</summary>
        public static void SetRelationId(string relationId)
        {
            RelationId = relationId ?? string.Empty;
        }

        /// <summary>プロセス間の排他（Exclusive の排他ファイル）を取ります。</summary>
        public static Mutex Lock()
        {
            // A fixed name shared by processes in the same session turns this into a cross-process
            // lock; the mutex is created unowned, and WaitOne blocks until it is free.
            Mutex mutex = new Mutex(false, MUTEX_NAME);
            // An AbandonedMutexException means the previous owner ended without releasing;
            // ownership still passes to this thread, so the lock is held and used as normal.
            try { mutex.WaitOne(); } catch (AbandonedMutexException) { }
            return mutex;
        }

        public static void Release(Mutex mutex)
        {
            if (mutex == null) return;
            // ReleaseMutex must run on the thread that called Lock; otherwise it throws
            // ApplicationException.
            mutex.ReleaseMutex();
            mutex.Close();
        }

        /// <summary>番号からメッセージ表（Message.xml）のログ ID を作ります。</summary>
        public static string GetLogId(int number)
        {
            // Pads the number to four digits after the fixed prefix, so 5 gives '30900005';
            // numbers above 9999 make the ID longer.
            return string.Format("3090{0:0000}", number);
        }

        /// <summary>送受信の種類の表示名。</summary>
        public static string GetLangSOR(string sendOrReceive)
        {
            switch (sendOrReceive)
            {
                case "Send": return "送信";
                case "Receive": return "受信";
                case "ReReceive": return "再受信";
                case "NewReceive": return "新規受信";
                // Unknown values are returned unchanged, and null becomes empty.
                default: return sendOrReceive ?? string.Empty;
            }
        }

        public static void PutInfo(string logId, params string[] values) { putOperation(Logging.OperationStatusType.Info, logId, values); }
        public static void PutWarn(string logId, params string[] values) { putOperation(Logging.OperationStatusType.Warn, logId, values); }
        public static void PutError(string logId, params string[] values) { putOperation(Logging.OperationStatusType.Error, logId, values); }

        public static void PutSuccess(ExecId id, int returnCode, params string[] values) { putExecute(Logging.ExecuteStatusType.Success, id, returnCode, values); }
        public static void PutFailure(ExecId id, int returnCode, params string[] values) { putExecute(Logging.ExecuteStatusType.Failure, id, returnCode, values); }
        public static void PutCancel(params string[] values) { putExecute(Logging.ExecuteStatusType.Cancel, ExecId.Cancel, (int)ReturnCodeValues.Cancel, values); }

        private static Logging newLogging()
        {
            return new Logging
            {
                ProtcolOrFunction = Resx.Index.Protocol, RelationID = RelationId, User = Parameters.User, FileName = Parameters.File,
                SendOrReceive = Parameters.SendOrReceive.ToString()
            };
        }

        /// <summary>
        /// MessageID is set on the shared Common instance first, so the fixed message, variable
        /// part and guidance read afterwards belong to this log ID.
        /// </summary>
        private static XElement record(string logId, string[] values)
        {
            Common common = Common.GetInstance();
            common.MessageID = logId;
            return new XElement("Log",
                new XElement("LogDateTime", Common.FormatDateTime(Common.StatementsType.DateTimes, DateTime.Now) + ".000"),
                new XElement("LogID", logId),
                new XElement("Message", common.GetFixedMessage() + common.GetVariableMessage(values)),
                new XElement("Guidance", common.GetGuidance()));
        }

        /// <summary>
        /// LastLog is assigned before the file write, so the record stays visible to the UI even if
        /// writing throws.
        /// </summary>
        private static void putOperation(Logging.OperationStatusType status, string logId, string[] values)
        {
            LastLog = record(logId, values);
            // Each entry uses a fresh Logging object that is disposed straight after appending.
            using (Logging log = newLogging())
            {
                log.OperationID = logId;
                log.OperationStatus = status;
                log.OperationAppend(values);
            }
        }

        private static void putExecute(Logging.ExecuteStatusType status, ExecId id, int returnCode, string[] values)
        {
            string logId = GetLogId((int)id);
            XElement exec = record(logId, values);
            // The record is built from the message ID, and its LogID is then replaced by the
            // return code: code 3 stores '3', while the text still comes from the message ID.
            exec.Element("LogID").Value = returnCode.ToString();
            LastExec = exec;
            using (Logging log = newLogging())
            {
                log.ExecuteTransaction = Logging.ExecuteTransactionType.Connect;
                log.ExecuteID = returnCode.ToString();
                log.ExecuteMessageID = logId;
                log.ExecuteStatus = status;
                log.ExecuteAppend(values);
            }
        }
    }
}
