using Privano.Neo.Base.BusinessLogics.Entities;
namespace Privano.Neo.Base.BusinessLogics
{
    /// <summary>
    /// 業務ロジックの基底（084 AfpBiz / Parameters / ReceiveInformationBiz、108 の設定ロジックが継承）。
    /// 初版に無かったため呼び出し側から書き起こし：検査で見つけた誤りと処理の記録を動作ログへ書きます。
    /// </summary>
    public class BusinessLogic
    {
        private static Logging _logging;
        private static bool _isOutput = true;

        public BusinessLogic() { }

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
            if (!_isOutput) return;
            Logging log = _logging ?? new Logging();
            log.OperationID = messageId;
            log.OperationStatus = status;
            log.OperationAppend(variables ?? new string[0]);
        }
    }
}
