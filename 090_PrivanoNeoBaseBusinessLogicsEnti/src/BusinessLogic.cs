/*
 * Base class for business logic, with most of its state held in static fields that every subclass
 * shares: one Logging and an on/off switch for operation-log output. Message text is built from a
 * message ID through Common: the ID is set on the instance first, then the fixed text, variable
 * text or guidance is read. getControlName reads BindingTargetAttribute from an entity property to
 * find the screen item to blame for an error, and getError combines that with the message text.
 * New, Edit, Check and IsDifferent are virtual steps with do-nothing defaults that screen logic
 * overrides. putError and putInfo both go through put, which honours the switch set by SetLogging.
 */
using Privano.Neo.Base.BusinessLogics.Entities;
namespace Privano.Neo.Base.BusinessLogics
{
    /// <summary>
    /// 業務ロジックの基底（084 AfpBiz / Parameters / ReceiveInformationBiz、108 の設定ロジックが継承）。
    /// 検査で見つけた誤りと処理の記録を動作ログへ書きます。
    /// </summary>
    public class BusinessLogic
    {
        /// <summary>
        /// Static, so one Logging serves every subclass; it is set by SetLogging or created on the
        /// first read of log.
        /// </summary>
        private static Logging _logging;
        /// <summary>
        /// Starts true, so entries are written until SetLogging is called with false.
        /// </summary>
        private static bool _isOutput = true;

        public BusinessLogic() { }

        /// <summary>業務ロジックが使う動作ログ（SetLogging で渡したもの、無ければ作ります）。</summary>
        protected static Logging log
        {
            // Stores the Logging it creates in _logging, so later calls to put also use that same
            // object.
            get { return _logging ?? (_logging = new Logging()); }
        }

        /// <summary>固定文と可変文を改行でつなぎます。</summary>
        protected string catenateMessage(string messageId, params string[] variables)
        {
            // Example: fixed text "A" and variable text "B" give "A", a line break, then "B". The
            // two-argument getMessage joins the same parts with no line break.
            return getMessage(messageId) + System.Environment.NewLine + getVariableMessage(messageId, variables);
        }

        /// <summary>エンティティのプロパティに結び付いた画面の項目名（BindingTarget の名前）。</summary>
        protected string getControlName(object entity, string propertyName)
        {
            // A null entity, or a property name that does not exist, leads to an empty string
            // instead of an exception.
            System.Reflection.PropertyInfo property = entity == null ? null : entity.GetType().GetProperty(propertyName);
            // The true argument also finds attributes declared on inherited properties.
            object[] attributes = property == null ? new object[0] : property.GetCustomAttributes(typeof(BindingTargetAttribute), true);
            // The attribute allows several per property, and only the first one returned supplies
            // the name.
            return attributes.Length == 0 ? string.Empty : ((BindingTargetAttribute)attributes[0]).GetName();
        }

        /// <summary>誤りの一件（メッセージと画面の項目名）。</summary>
        protected ErrorInfoEx getError(string messageId, string[] controls, params string[] variables)
        {
            // The first ErrorInfoEx argument is always empty here; the message text and the
            // control names travel in the later arguments.
            return new ErrorInfoEx(string.Empty, catenateMessage(messageId, variables), messageId, controls);
        }

        // 画面の業務ロジック（084 ApplicationFlowBiz / ApplicationBiz / FileMaintenanceBiz）が上書きする手順。
        /// <summary>新しいエンティティを作ります。</summary>
        public virtual Entity New() { return null; }
        /// <summary>保存されている内容をエンティティにします。</summary>
        public virtual Entity Edit() { return null; }
        /// <summary>エンティティを検査し、誤りの一覧を返します。</summary>
        public virtual ErrorList Check(Entity entity) { return new ErrorList(); }
        /// <summary>二つのエンティティの内容が異なるとき true。</summary>
        public virtual bool IsDifferent(Entity update, Entity current) { return !ReferenceEquals(update, current); }
        /// <summary>スキーマ検査で見つかった誤りを受け取ります。</summary>
        protected virtual void getSchemaValidationMessages(int line, int position, string path, string message) { }

        /// <summary>動作ログに使う Logging を決めます。isOutput が false なら記録しません（呼び出し側が自ら報告する場合）。</summary>
        public static void SetLogging(Logging logging, bool isOutput)
        {
            // Replaces the Logging and the switch for all subclasses at once. Passing null makes
            // log create a new Logging the next time it is read.
            _logging = logging;
            _isOutput = isOutput;
        }

        /// <summary>誤り（Error）を動作ログへ書きます。</summary>
        public static void putError(string messageId, params string[] variables)
        {
            put(Logging.OperationStatusType.Error, messageId, variables);
        }

        /// <summary>情報（Info）を動作ログへ書きます。</summary>
        public static void putInfo(string messageId, params string[] variables)
        {
            put(Logging.OperationStatusType.Info, messageId, variables);
        }

        private static void put(Logging.OperationStatusType status, string messageId, string[] variables)
        {
            // When output is off, nothing is written and no Logging is created.
            if (!_isOutput) return;
            // If none has been set, a new Logging is used for this one entry and is not stored,
            // unlike the log property.
            Logging log = _logging ?? new Logging();
            log.OperationID = messageId;
            log.OperationStatus = status;
            // A null array becomes an empty one, so OperationAppend always receives an array.
            log.OperationAppend(variables ?? new string[0]);
        }

        // 108 Zgn の設定ロジックが使う手順（入力検査の要否、メッセージ表 Message.xml の文、種別付きの検査結果）。
        /// <summary>画面入力の検査を行うとき true（削除の間は false）。</summary>
        public static bool isEntryCheck = true;

        /// <summary>メッセージ ID の固定文。</summary>
        protected static string getMessage(string messageId)
        {
            // MessageID is set before GetFixedMessage is called, and GetFixedMessage is called on
            // that same instance.
            Common common = Common.GetInstance();
            common.MessageID = messageId;
            return common.GetFixedMessage();
        }

        /// <summary>メッセージ ID の固定文と可変文。</summary>
        protected static string getMessage(string messageId, params string[] variables)
        {
            // The parts are joined with no separator; catenateMessage puts a line break between
            // them.
            return getMessage(messageId) + getVariableMessage(messageId, variables);
        }

        /// <summary>メッセージ ID の可変文に値を埋めます。</summary>
        protected static string getVariableMessage(string messageId, params string[] variables)
        {
            Common common = Common.GetInstance();
            common.MessageID = messageId;
            return common.GetVariableMessage(variables);
        }

        /// <summary>メッセージ ID の対処方法。</summary>
        protected static string getGuidance(string messageId)
        {
            Common common = Common.GetInstance();
            common.MessageID = messageId;
            return common.GetGuidance();
        }

        /// <summary>画面に出す定型の文（"DiskFull" など、メッセージ表の ID）。</summary>
        protected static string getDialogMessage(string messageId)
        {
            return getMessage(messageId);
        }

        /// <summary>設定ファイルの検査で見つかった誤りを受け取ります。</summary>
        protected virtual void getSchemaValidationMessages(Privano.Neo.Base.DataAccesses.InvalidationTypeValues type, int line, int position, string elementName, string directoryName, string fileName, string message) { }
    }
}
