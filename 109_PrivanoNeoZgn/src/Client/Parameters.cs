/*
 * Parses the client's command-line options into static properties, then fills in per-file values
 * from the user's settings file. Set resets every parsed value and reads the arguments as
 * name/value pairs. It then checks the required options, loads the file definition and works out
 * the cycle number last. Any error goes through fail, which records the parameter return code and
 * message, and Set returns at once. Callers assign CorrectLicense, InstalledDate and ProductMode,
 * and must do so before Set, because the settings object is built from them.
 */
using System;
using System.Text;
using System.Xml.Linq;
using Privano.Neo.Zgn.DataAccess;
using SOR = Privano.Neo.Base.DataAccesses.ComSettings.SendOrReceiveValues;

namespace Privano.Neo.Zgn.Client
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    /// <summary>
    /// NeoZgnClient の起動パラメータ（Flow / GraphicInterface が使い、111 frmExecutionBegin の起動行が渡す）。
    /// -Starter gui|cmd|afp -User -File -SendOrReceive Send|Receive|ReReceive -SendDataFileName|-ReceiveDataFileName
    /// -CycleNo -DisConnect On|Off -RelationId、-Help。利用者設定ファイルからファイルの定義（全銀ファイル名、サイクル制御、
    /// 送信後削除、NO 受信）を読みます。
    /// </summary>
    public static class Parameters
    {
        /// <summary>解析の結果（0 正常、3 パラメータ誤り）。</summary>
        public static int Result { get; private set; }
        public static bool ShowHelp { get; private set; }
        public static StarterValues Starter { get; private set; } = StarterValues.Cmd;
        public static string User { get; private set; } = string.Empty;
        public static string File { get; private set; } = string.Empty;
        public static SendOrReceiveValues SendOrReceive { get; private set; } = SendOrReceiveValues.Undefine;
        public static string SendDataFileName { get; private set; } = string.Empty;
        public static string ReceiveDataFileName { get; private set; } = string.Empty;
        /// <summary>送信なら送信データファイル、受信・再受信なら受信データファイル。</summary>
        public static string DataFileName
        {
            // Receive and ReReceive both read ReceiveDataFileName; only Send picks the send file.
            get { return SendOrReceive == SendOrReceiveValues.Send ? SendDataFileName : ReceiveDataFileName; }
        }
        public static string ZenginFileName { get; private set; } = string.Empty;
        public static int CycleNo { get; private set; }
        public static bool IsCycleControl { get; private set; }
        public static CycleControl CycleControlAccess { get; private set; }
        public static DisconnectValues Disconnect { get; private set; } = DisconnectValues.Off;
        public static bool IsDeleteSendFile { get; private set; }
        public static bool IsNoReceiveFile { get; private set; }
        public static string RelationId { get; private set; } = string.Empty;
        public static bool CorrectLicense { get; set; }
        public static string InstalledDate { get; set; }
        public static int ProductMode { get; set; }
        /// <summary>誤りの文（標準エラーへ出します）。</summary>
        public static string Message { get; private set; } = string.Empty;

        /// <summary>起動引数を解析し、利用者設定からファイルの定義を読みます。</summary>
        public static void Set(string[] args)
        {
            Logging.DebugBegan();
            // Every value is reset first, so a second call to Set never keeps options from the
            // previous argument list.
            Result = (int)ReturnCodeValues.Normal;
            ShowHelp = false;
            Starter = StarterValues.Cmd;
            User = File = SendDataFileName = ReceiveDataFileName = ZenginFileName = RelationId = Message = string.Empty;
            SendOrReceive = SendOrReceiveValues.Undefine;
            Disconnect = DisconnectValues.Off;
            CycleNo = 0;
            IsCycleControl = IsDeleteSendFile = IsNoReceiveFile = false;
            // Holds the raw -CycleNo text, which is parsed only after the settings are read, so an
            // explicit value can override the saved cycle.
            string cycle = null;
            for (int i = 0; i < args.Length; i++)
            {
                // Lower-casing makes option names case-insensitive; -USER and -user reach the same
                // case.
                string name = args[i].ToLowerInvariant();
                // Help options take no value, so the loop continues without consuming the next
                // argument.
                if (name == "-help" || name == "/?" || name == "-?")
                {
                    ShowHelp = true;
                    continue;
                }
                // Every other option needs a following value; an argument that doesn't start with
                // '-', or an option at the end of the list, stops parsing.
                if (!name.StartsWith("-") || i + 1 >= args.Length)
                {
                    fail("オプションが正しくありません：" + args[i]);
                    return;
                }
                // The pre-increment consumes the value, so the loop's own increment moves on to
                // the next option name.
                string value = args[++i];
                switch (name)
                {
                    case "-starter":
                        StarterValues starter;
                        // The parse ignores case, and Undefine is rejected, so an explicit
                        // -Starter cannot select it.
                        if (!Enum.TryParse(value, true, out starter) || starter == StarterValues.Undefine) { fail("-Starter の値が正しくありません：" + value); return; }
                        Starter = starter;
                        break;
                    case "-user": User = value; break;
                    case "-file": File = value; break;
                    case "-sendorreceive":
                        SendOrReceiveValues sor;
                        if (!Enum.TryParse(value, true, out sor) || sor == SendOrReceiveValues.Undefine) { fail("-SendOrReceive の値が正しくありません：" + value); return; }
                        SendOrReceive = sor;
                        break;
                    case "-senddatafilename": SendDataFileName = value; break;
                    case "-receivedatafilename": ReceiveDataFileName = value; break;
                    case "-cycleno": cycle = value; break;
                    case "-disconnect":
                        DisconnectValues disconnect;
                        if (!Enum.TryParse(value, true, out disconnect)) { fail("-DisConnect の値が正しくありません：" + value); return; }
                        Disconnect = disconnect;
                        break;
                    case "-relationid": RelationId = value; break;
                    default:
                        // i already points at the value, so args[i - 1] is the unknown option
                        // name: for '-User u1 -Foo x', i is 3 and '-Foo' is reported.
                        fail("オプションが正しくありません：" + args[i - 1]);
                        return;
                }
            }
            // Help skips the required-option checks and the settings load, and leaves Result at
            // normal.
            if (ShowHelp) return;
            if (string.IsNullOrEmpty(User) || string.IsNullOrEmpty(File) || SendOrReceive == SendOrReceiveValues.Undefine)
            {
                fail("-User、-File、-SendOrReceive を指定してください。");
                return;
            }
            if (Starter == StarterValues.Afp && string.IsNullOrEmpty(RelationId))
            {
                fail("-Starter afp には -RelationId を指定してください。");
                return;
            }

            // 利用者設定ファイルのファイル定義
            Settings settings = new Settings(User, CorrectLicense, InstalledDate, ProductMode);
            if (!settings.Exist())
            {
                fail("利用者の設定がありません：" + User);
                return;
            }
            // Receive and ReReceive both look up the file in the receive section; only Send uses
            // the send section.
            XElement file = Settings.GetFile(settings.Load(), File, SendOrReceive == SendOrReceiveValues.Send ? SOR.Send : SOR.Receive);
            if (file == null)
            {
                fail("ファイルの設定がありません：" + File);
                return;
            }
            // The explicit string conversion of a missing element gives null, which becomes an
            // empty string.
            ZenginFileName = (string)file.Element(Settings.XE_ZFNAME) ?? string.Empty;
            // True / False（Settings の *Values 列挙の名前）
            IsCycleControl = isTrue(file, Settings.XE_CYCLE);
            IsDeleteSendFile = isTrue(file, Settings.XE_ISDELETESENDFILE);
            IsNoReceiveFile = isTrue(file, Settings.XE_ISNORECEIVEFILE);
            // Data file names given on the command line win; the settings values fill only names
            // left empty.
            if (string.IsNullOrEmpty(SendDataFileName)) SendDataFileName = (string)file.Element("SendDataFile") ?? string.Empty;
            if (string.IsNullOrEmpty(ReceiveDataFileName)) ReceiveDataFileName = (string)file.Element("ReceiveDataFile") ?? string.Empty;

            // This is assigned before the cycle number is parsed, so it is set even when -CycleNo
            // then fails.
            CycleControlAccess = new CycleControl(User);
            if (cycle != null)
            {
                int number;
                // Only non-negative whole numbers are accepted; '-1' or 'abc' fail.
                if (!int.TryParse(cycle, out number) || number < 0) { fail("-CycleNo の値が正しくありません：" + cycle); return; }
                CycleNo = number;
            }
            else if (IsCycleControl && CycleControlAccess.Exist())
            {
                // 前回のサイクル番号の次
                CycleNo = CycleControlAccess.GetCycleNo(CycleControlAccess.Load(), File, SendOrReceive.ToString()) + 1;
            }
            // Reached only on the success path, since every failure returns before it.
            Logging.DebugFinishing();
        }

        private static bool isTrue(XElement file, string name)
        {
            return Common.TryParseBool((string)file.Element(name));
        }

        private static void fail(string message)
        {
            // Callers read Result and Message afterwards; because each fail is followed by a
            // return, only the first error is kept.
            Result = (int)ReturnCodeValues.Parameter;
            Message = message;
            Console.Error.WriteLine(message);
        }

        /// <summary>使い方の文。</summary>
        public static string GetHelp()
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("NeoZgnClient -User 利用者 -File ファイル -SendOrReceive Send|Receive|ReReceive");
            sb.AppendLine("             [-SendDataFileName 送信データファイル | -ReceiveDataFileName 受信データファイル]");
            sb.AppendLine("             [-CycleNo サイクル番号] [-DisConnect On|Off] [-Starter cmd|gui|afp [-RelationId 関連ID]] [-Help]");
            sb.Append("戻り値：0 正常 1 後処理 2 通信 3 パラメータ 4 排他 5 前処理 6 中止 7 NO 受信 8 ライセンス");
            return sb.ToString();
        }
    }
}
