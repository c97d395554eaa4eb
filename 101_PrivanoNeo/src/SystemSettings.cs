/*
 * Gives the System.settings key names as string constants, so code that reads or writes a setting
 * uses one shared spelling. Each constant's value equals its own member name, as with
 * LogStoragePeriod.
 */
namespace Privano.Neo
{
    /// <summary>
    /// System.settings の設定名（Logging が読み書きする）。
    /// </summary>
    public static class SystemSettings
    {
        public const string LogStoragePeriod = "LogStoragePeriod";
        public const string OutputExecuteLogFolder = "OutputExecuteLogFolder";
        public const string OutputOperationLogFolder = "OutputOperationLogFolder";
        public const string IsOutputExecuteLogToEventLog = "IsOutputExecuteLogToEventLog";
        public const string IsOutputOperationLogToEventLog = "IsOutputOperationLogToEventLog";
        public const string OutputOperationLogLevel = "OutputOperationLogLevel";
        public const string IsOutPutDebugLog = "IsOutPutDebugLog";
        public const string OperationDate = "OperationDate";
    }
}
