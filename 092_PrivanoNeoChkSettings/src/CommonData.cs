/*
 * Gives the rest of the program one static entry point for logging, settings and message text. A
 * static field initializer runs the private constructor once, which creates the shared Logging,
 * stamps its relation ID and loads settings through the Common singleton. PutError and PutInfo
 * write status and ID onto that single Logging and then append their text through putOperation.
 * GetMessage sets MessageID on the shared Common instance and then reads the fixed and variable
 * text for it, so the ID must be set right before the reads.
 */
using System;
using System.Text;

namespace Privano.Neo.ChkSettings
{
    /// <summary>
    /// 前処理クラス
    /// </summary>
    public class CommonData
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        private CommonData()
        {
            // ログファイルを書くよー!
            _logging = new Logging();
            // ヘッダー生成
            _logging.RelationID = string.Format("{0} {1}", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff"), "NeoAfpInfo");
            // Settings are loaded here, during type initialization, so they are in place before
            // GetSettingValue first runs.
            var tmp = Common.GetInstance();
            // 設定情報を取るよ!
            tmp.GetSetting();
        }
        /// <summary>
        /// 自フレームの一番最初だけ
        /// </summary>
        private static CommonData _instance = new CommonData();
        /// <summary>
        /// ログファイルもいっしょ
        /// </summary>
        private static Logging _logging;

        /// <summary>
        /// 関連IDを取得します。
        /// </summary>
        public static string RelationId
        {
            // _logging is assigned by the constructor that the _instance initializer runs; because
            // _logging has no initializer of its own, that value is kept.
            get { return _logging.RelationID; }
        }

        /// <summary>
        /// 設定値を取得します。
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public static string GetSettingValue(string name)
        {
            return Common.GetSystemSettings(name);
        }

        /// <summary>
        /// エラーIDに対するリソースを取得する
        /// </summary>
        /// <param name="id">エラーID</param>
        /// <param name="variables">変数部分</param>
        /// <returns>リソース</returns>
        public static string GetMessage(string id, params string[] variables)
        {
            var tmp = Common.GetInstance();
            // MessageID is state on the shared Common instance, so both reads below use the ID set
            // here.
            tmp.MessageID = id;

            var result = new StringBuilder();
            try
            {
                result.Append(tmp.GetFixedMessage());
                // If the variable part throws after the fixed part was appended, the result holds
                // the fixed text followed by the fallback text.
                result.Append(tmp.GetVariableMessage(variables));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                // On any failure the exception goes to the debug log and the caller still gets a
                // string that names the ID, never an exception.
                result.Append(string.Format("{0} は登録されてなぁいよぉ!!!@_@", id));
            }

            return result.ToString();
        }

        /// <summary>
        /// 共通クラスをGetします。
        /// </summary>
        /// <returns></returns>
        public static Common GetCommon()
        {
            return Common.GetInstance();
        }

        /// <summary>
        /// 文言を何個でもログに残すよ!!
        /// </summary>
        /// <param name="variables"></param>
        private static void putOperation(params string[] variables)
        {
            Logging.DebugBegan();
            _logging.OperationAppend(variables);
        }

        /// <summary>
        /// 関連IDを設定します。
        /// </summary>
        /// <param name="id"></param>
        public static void SetRelationId(string id)
        {
            var s = _instance;
            // Replaces the timestamp-based relation ID for all later log output.
            _logging.RelationID = id;
        }

        /// <summary>
        /// エラーログに何か残したいときはぜひ使ってください!!
        /// </summary>
        /// <param name="id"></param>
        /// <param name="variables"></param>
        public static void PutError(string id, params string[] variables)
        {
            Logging.DebugBegan();
            // Status and ID are set on the shared Logging before putOperation appends the
            // variables.
            _logging.OperationStatus = Logging.OperationStatusType.Error;
            _logging.OperationID = id;
            putOperation(variables);
        }

        /// <summary>
        /// 情報ログを出力します。
        /// </summary>
        /// <param name="id"></param>
        /// <param name="variables"></param>
        public static void PutInfo(string id, params string[] variables)
        {
            Logging.DebugBegan();
            // Same steps as PutError, with the Normal status.
            _logging.OperationStatus = Logging.OperationStatusType.Normal;
            _logging.OperationID = id;
            putOperation(variables);
        }

        /// <summary>
        /// ログファイルを返すメソッドだよ!!
        /// </summary>
        /// <returns></returns>
        public static Logging GetLogInstance()
        {
            return _logging;
        }
    }
}
