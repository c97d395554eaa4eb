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
