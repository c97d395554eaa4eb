// NeoAfpInfo の呼び出し側が使う名前。
// 結果コード ResultCodes と終了コードへの変換 Utility は 092 NeoChkSettings のもの（Privano.Neo.ChkSettings、プロジェクトに取り込み）を使います。
global using Privano.Neo.ChkSettings;

namespace Privano.Neo.Afp.Info
{
    /// <summary>-Mode の値。</summary>
    public enum ModeValues { none, status, log, allcancelled, cancelled, supportzip, operationlog }

    /// <summary>-Starter の値。</summary>
    public enum StarterValues { none, cmd, jxc }

    /// <summary>コマンドラインのオプション名（大文字小文字を問わず「-名前 値」）。</summary>
    public enum Options { Mode, Starter, StatusFile, ExecuteFile, OperationFile, SupportFolder, User, Protocol, SendOrReceive, Files, RelationId }

    /// <summary>-SendOrReceive の値。</summary>
    public enum SendOrReceiveValues { none, send, receive }

    /// <summary>各処理（Status / Log / Cancel / SupportZip / ExtractLog）の共通の手順。</summary>
    public interface IDatabase : System.IDisposable
    {
        /// <summary>
        /// Takes the base data path. Since the interface extends IDisposable, each handler can be
        /// used in a using block around Read and Execute.
        /// </summary>
        void Read(string baseDataPath);
        void Execute();
    }

    /// <summary>メッセージに添えるライブラリの番号。</summary>
    public static class MessageLibrary
    {
        /// <summary>
        /// The only member; casting it to int gives 202.
        /// </summary>
        public enum LibraryIDs { Afp = 202 }
    }

    /// <summary>System.settings の設定名。</summary>
    public static class NeoLibrary
    {
        public static class Config
        {
            /// <summary>
            /// Each constant's text is the setting name itself, so it must match the name in
            /// System.settings exactly.
            /// </summary>
            public const string OutputOperationLogFolder = "OutputOperationLogFolder";
            public const string OutputExecuteLogFolder = "OutputExecuteLogFolder";
        }
    }
}

namespace Privano.Neo.Afp.Info.Resources
{
    /// <summary>データファイルの更新に失敗したときのメッセージID。</summary>
    public static class MessageIDs
    {
        /// <summary>
        /// The message IDs are held as strings.
        /// </summary>
        public const string DataFileSetException = "20202252";
        public const string DataFileSetExceptionNotSuccess = "20202253";
    }
}
