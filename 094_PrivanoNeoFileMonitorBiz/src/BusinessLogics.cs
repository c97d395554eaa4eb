// フォルダ監視の業務ロジック基底（Setting が継承し、Watch が呼ぶ。
// 102 Schedule.Biz.BusinessLogics と同じ考え方で、呼ばれるメンバーのみ）。
using System;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.FileMonitor.Biz
{
    /// <summary>
    /// Logging and message helpers share static state: a cached Common, one Logging, IsEntryCheck
    /// and RelationID. Each instance owns an errorList that createErrorList empties. PutError
    /// writes nothing while IsEntryCheck is true, and getErrorMessages returns only the fixed text
    /// in that case.
    /// </summary>
    public class BusinessLogics : Privano.Neo.Base.BusinessLogics.BusinessLogic
    {
        /// <summary>
        /// Loaded once by GetCommon, including its GetSetting call, and then reused.
        /// </summary>
        private static Common _common;
        /// <summary>
        /// One Logging is shared by every static Put method, so its fields carry over from one call
        /// to the next unless a method overwrites them.
        /// </summary>
        private static Logging _log;

        /// <summary>
        /// Cleared by the constructor through createErrorList, so each new instance starts with an
        /// empty list.
        /// </summary>
        protected ErrorList errorList;

        /// <summary>入力チェック中（エラーのログは出さず、メッセージは固定文のみ）</summary>
        public static bool IsEntryCheck { get; set; }

        /// <summary>連携ID</summary>
        public static string RelationID { get; set; }

        /// <summary>名前に使えない文字</summary>
        protected readonly string prohibitedCharactersOnName = @"\/:*?""<>|&";

        /// <summary>
        /// Space, full-width space, CR, LF and tab; used to detect names with surrounding
        /// whitespace.
        /// </summary>
        private readonly char[] WhiteSpaceCollapse = " 　\r\n\t".ToCharArray();

        public BusinessLogics()
        {
            this.errorList = createErrorList();
            // RelationID is static, so constructing any instance resets the value another caller
            // set. Set it after construction.
            RelationID = string.Empty;
        }

        /// <summary>設定を読み込んだ共通処理クラス（初回のみ読み込み）</summary>
        public static Common GetCommon()
        {
            if (_common == null)
            {
                _common = Common.GetInstance();
                _common.GetSetting();
            }
            return _common;
        }

        private static Logging Log { get { if (_log == null) { _log = new Logging(); } return _log; } }

        /// <summary>フロー起動の開始ログ</summary>
        public static void PutStartLog(string user, string relationId, string id, params string[] variables)
        {
            // Failures from OperationAppend are passed to Logging.DebugException and are not
            // rethrown to the caller.
            Logging.DebugBegan();
            Logging log = Log;
            log.ProtcolOrFunction = string.Empty;
            log.OperationStatus = Logging.OperationStatusType.Info;
            log.OperationDatetime = DateTime.Now;
            log.OperationID = id;
            log.RelationID = relationId;
            try { log.OperationAppend(Logging.StarterType.fm, variables); }
            catch (Exception ex) { Logging.DebugException(ex); }
            // Clears the shared Logging's RelationID so it does not remain on the next entry
            // written through this Logging.
            log.RelationID = string.Empty;
        }

        /// <summary>フロー終了の実行ログ</summary>
        public static void PutEndExecution(string relationId, string id, int returnCode, bool result)
        {
            Logging.DebugBegan();
            Logging log = Log;
            log.RelationID = relationId;
            log.ExecuteDateTime = DateTime.Now;
            log.ExecuteMessageID = id;
            log.ExecuteTransaction = Logging.ExecuteTransactionType.FileMonitor;
            // The return code is written as text, for example 0 becomes "0". The result flag picks
            // Success or Failure.
            log.ExecuteID = returnCode.ToString();
            log.ExecuteStatus = result ? Logging.ExecuteStatusType.Success : Logging.ExecuteStatusType.Failure;
            log.ExecuteReExecute = false;
            try { log.ExecuteAppend(Logging.StarterType.fm); }
            catch (Exception ex) { Logging.DebugException(ex); }
            log.RelationID = string.Empty;
        }

        public static void PutInfo(string id, params string[] variables) { putOperation(Logging.OperationStatusType.Info, id, variables); }

        public static void PutFatal(string id, params string[] variables) { putOperation(Logging.OperationStatusType.Fatal, id, variables); }

        public static void PutError(string id, params string[] variables)
        {
            // While IsEntryCheck is true, errors are not logged; Info and Fatal entries are always
            // written.
            if (!IsEntryCheck) putOperation(Logging.OperationStatusType.Error, id, variables);
        }

        private static void putOperation(Logging.OperationStatusType status, string id, params string[] variables)
        {
            Logging.DebugBegan();
            Logging log = Log;
            log.OperationStatus = status;
            log.OperationDatetime = DateTime.Now;
            log.OperationID = id;
            // Takes the static RelationID current at call time.
            log.RelationID = RelationID;
            // Any exception from OperationAppend is caught and dropped, so logging does not
            // interrupt the caller.
            try { log.OperationAppend(variables); }
            catch { }
        }

        /// <summary>エラーリストを空にして返す</summary>
        protected ErrorList createErrorList()
        {
            // Reuses the existing list instead of replacing it, so any reference already handed
            // out sees it emptied.
            if (this.errorList == null) this.errorList = new ErrorList();
            this.errorList.Clear();
            return this.errorList;
        }

        /// <summary>コードのメッセージ（入力チェック中は固定文のみ）</summary>
        protected string getErrorMessages(string code, params string[] variables)
        {
            Common com = GetCommon();
            com.MessageID = code;
            // Message text stores line breaks as the literal characters \r\n; Replace turns them
            // into real CR LF. While IsEntryCheck is true, the variables are ignored.
            if (IsEntryCheck) return com.GetFixedMessage().Replace("\\r\\n", "\r\n");
            return com.GetFixedMessage().Replace("\\r\\n", "\r\n") + com.GetVariableMessage(variables).Replace("\\r\\n", "\r\n");
        }

        /// <summary>名前に使えない文字・前後の空白・先頭の「-」を含めば true</summary>
        protected bool containsProhibitedCharacters(string text)
        {
            // The empty string counts as allowed. A null string throws here, so callers must pass
            // a non-null value.
            if (text.Equals(string.Empty)) return false;
            string trimmed = text.Trim(WhiteSpaceCollapse);
            // Example: " abc" trims to "abc"; since length 3 is less than 4, it returns true. Also
            // true for a string of only whitespace or one starting with "-".
            if (trimmed.Length == 0 || text.Length > trimmed.Length || trimmed.StartsWith("-")) return true;
            // Any one of \ / : * ? " < > | & makes the name invalid.
            foreach (char c in prohibitedCharactersOnName)
            {
                if (text.IndexOf(c) >= 0) return true;
            }
            // Only once every character check passes does Common.CheckBoxName decide the result;
            // its answer is inverted here because this method returns true for a bad name.
            return !Common.CheckBoxName(text, Common.BoxType.BoxName);
        }

        /// <summary>絶対パスの形ならば true（空も true）</summary>
        protected bool IsAbsoluteFileCorrect(string address)
        {
            if (address.Equals(string.Empty)) return true;
            Uri uri;
            // True when the text parses as an absolute URI; a relative path such as "data\in.txt"
            // gives false.
            return Uri.TryCreate(address, UriKind.Absolute, out uri);
        }

        /// <summary>フォルダ名・ファイル名に使えない文字が無ければ true（空も true）</summary>
        protected bool IsFileNameCorrect(string address)
        {
            if (address.Equals(string.Empty)) return true;
            try
            {
                // FileInfo splits the text into directory and name, and each part is checked
                // against its own set of invalid characters.
                var file = new System.IO.FileInfo(address);
                return file.DirectoryName.IndexOfAny(System.IO.Path.GetInvalidPathChars()) < 0
                    && file.Name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) < 0;
            }
            catch (Exception)
            {
                // Any exception from parsing or checking the path is reported as an invalid name.
                return false;
            }
        }
    }
}
