/*
 * Holds table names and single-member enums whose values are copied from
 * ApplicationFlowReturnCodes and Common.ReturnCode. A code read through any of these names
 * therefore equals the shared code it mirrors.
 */
namespace Privano.Neo.Afp.DataAccess
{
    // 呼び出し側が使う名前。値は同じ意味の既存の値に合わせます。

    /// <summary>受信情報・ファイル情報の表の名前（DataSet のテーブル名）。</summary>
    public static class ParameterClass
    {
        public const string TableNameReceiveInformation = "Document";
        public const string TableNameFileInformation = "FileInformation";
    }

    /// <summary>アプリケーション（手順）の終了コード。</summary>
    public enum ApplicationUnitReturnCodes
    {
        HasRequestedAbort = ApplicationFlowReturnCodes.Cancelled
    }

    /// <summary>通信プログラムの終了状態。</summary>
    public enum ExitStatus
    {
        NoReceiveFile = ApplicationFlowReturnCodes.NoFile
    }

    /// <summary>
    /// ExitCode is nested here, so callers write CommonEnumerate.ExitCode.FileAccessError.
    /// </summary>
    public static class CommonEnumerate
    {
        /// <summary>結果ファイルを書けなかったときの終了コード。</summary>
        public enum ExitCode
        {
            FileAccessError = Common.ReturnCode.NeoError
        }
    }
}
