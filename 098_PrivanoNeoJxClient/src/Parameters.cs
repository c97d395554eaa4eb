/*
 * Turns the program's command-line arguments into a configured Send or Receive job and rebuilds a
 * normalised command string. Get drives the flow: parse collects name/value pairs into parseResult
 * and writes _CommandLineString. Get then checks the required keys, and validateSendOrReceive
 * creates JxMethodInstance and resolves the option flags. getSettingData loads the user and file
 * tables and hands them to setSendProperties or setContinuousReceiveProperties, and Get finally
 * appends the resolved data file switch. LogInstance must be assigned before Get, because every
 * error goes through PutOperation and the Send/Receive constructors take it. parseResult and
 * _CommandLineString are never cleared, so a second Get on the same instance starts from the first
 * call's entries.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;
using Privano.Neo.JxClient.Components.CI;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// 起動パラメータの解析処理をするクラスです。
    /// </summary>
    public class Parameters
    {
        /// <summary>
        /// プロトコルの値
        /// </summary>
        private const string protocol = "JXC";

        /// <summary>
        /// 初期化を表わすパラメータを示します。
        /// </summary>
        private const string parameterInitial = "";

        /// <summary>
        /// 同時起動を排他制御を無しにするコマンド
        /// </summary>
        public const string starterfull = "-Starter gui";

        /// <summary>
        /// 共通クラス
        /// </summary>
        private Common util = null;

        /// <summary>
        /// JXプロトコルの処理を行うインスタンス
        /// </summary>
        private JxMethod _JxMethodInstance;

        /// <summary>
        /// メイン実行ファイルの起動元プログラム。
        /// </summary>
        private string _Starter = "";

        /// <summary>
        /// プロセスの排他制御。
        /// </summary>
        private Common.ExclusiveControl _ExclusiveControl;

        /// <summary>
        /// 実行ファイルのコマンド行文字列。
        /// </summary>
        private string _CommandLineString = "";

        /// <summary>
        /// ログクラスのインスタンス。
        /// </summary>
        private Privano.Neo.Logging _LogInstance;

        /// <summary>
        /// 二重起動時にExitCodeで呼び出し元に終了コードを返すためのフラグ
        /// </summary>
        private Common.IsDuplicateExitCode _IsDuplicateExitCode = Common.IsDuplicateExitCode.Off;

        /// <summary>
        /// データ通信一時情報退避ファイル削除フラグ。
        /// </summary>
        private Common.IsDecompress _IsDecompress = Common.IsDecompress.Off;
        /// <summary>
        /// Exposes the flag that validateSendOrReceive resolves from -IsDuplicateExitCode. It stays
        /// Off unless a receive mode was given "on" in any letter case. Send never reaches that
        /// code, because it rejects the option outright with 20101895.
        /// </summary>
        public Common.IsDuplicateExitCode IsDuplicateExitCode
        {
            get
            {
                return this._IsDuplicateExitCode;
            }

            set
            {
                this._IsDuplicateExitCode = value;
            }
        }

        /// <summary>
        /// データ通信一時情報退避ファイル削除フラグ。
        /// </summary>
        public Common.IsDecompress IsDecompress
        {
            // Read by setContinuousReceiveProperties, which copies it into the Receive instance.
            // The value is already final by then, because Get runs validateSendOrReceive before
            // getSettingData.
            get
            {
                return this._IsDecompress;
            }

            set
            {
                this._IsDecompress = value;
            }
        }

        /// <summary>
        /// 起動パラメータの識別文字列
        /// </summary>
        private string[] paramList = 
        { 
            "User",             // User
            "File",             // File
            "SendOrReceive",    // SendOrReceive
            "SendDataFileName", // SendDataFileName
            "ReceiveDataFileName", // ReceiveDataFileName
            "ExclusiveControl",  // ExclusiveControl
            "IsTraceOn",         // IsTraceOn
            "?",                 // ?
            "Help",              // Help
            "MessageID",         // MessageID
            "RelationID",        // RelationID
            "Verbose",           // Verbose
            "Starter",           // Starter
            "IsDuplicateExitCode",           // IsDuplicateExitCode
            "IsDecompress"     // IsDecompress
        };

        /// <summary>
        /// 起動パラメータの解析結果一覧
        /// </summary>
        private Dictionary<string, string> parseResult = new Dictionary<string, string>();

        /// <summary>
        /// 共通パーツに渡す日本語のメッセージを格納する。
        /// </summary>
        private string _Message = "";

        /// <summary>
        /// アラートで表示するヘルプのメッセージを格納する。
        /// </summary>
        private string _HelpMessage = "";

        /// <summary>
        /// JXプロトコルの処理を行うインスタンスのMessageIDに設定するために
        /// 起動パラメータの解析結果格納しているコマンドラインを保持するフィールド
        /// </summary>
        private string _RelationID = string.Empty;


        /// <summary>
        /// 初期化処理をするのコンストラクタ
        /// </summary>
        public Parameters()
        {
            // 共通クラスのインスタンスを生成する。
            this.util = Common.GetInstance();

            // 起動元プログラム。
            this._Starter = Parameters.parameterInitial;

            // 実行ファイルのコマンド行文字列。
            this._CommandLineString = Parameters.parameterInitial;

            // 共通パーツに渡す日本語のメッセージを格納する。
            this._Message = Parameters.parameterInitial;

            // JXプロトコルの処理を行うインスタンスのMessageIDに設定する値を起動パラメータで渡される"-relationid"以降から取得した値で初期化する。
            this._RelationID = Parameters.parameterInitial;

            // プロセスの排他制御。
            this.ExclusiveControl = Common.ExclusiveControl.NotWait;

            // コンソール表示、[Verbose候補]列挙体の初期値。
            this._verbose = VerboseCandidates.None;

            // 二重起動時のExitCodeをゼロにして呼び出し元に返す機能使用の有無
            this._IsDuplicateExitCode = Common.IsDuplicateExitCode.Off;

            // データ通信一時情報退避ファイル削除
            this._IsDecompress = Common.IsDecompress.Off;
        }

        /// <summary>
        /// JXプロトコルの処理を行うインスタンス
        /// </summary>
        public JxMethod JxMethodInstance
        {
            // Null until validateSendOrReceive creates a Send or Receive for the chosen mode. Get
            // and the two property setters cast it back to the concrete type that matches its
            // SendOrReceive value.
            get
            {
                return this._JxMethodInstance;
            }

            set
            {
                this._JxMethodInstance = value;
            }
        }

        /// <summary>
        /// ログクラスのインスタンス。
        /// </summary>
        public Privano.Neo.Logging LogInstance
        {
            get
            {
                return this._LogInstance;
            }
            // Assign this before calling Get. PutOperation writes the operation fields directly
            // into this object, and validateSendOrReceive passes it to the Send and Receive
            // constructors.
            set
            {
                this._LogInstance = value;
            }
        }

        /// <summary>
        /// メイン実行ファイルの起動元プログラム。
        /// </summary>
        public string Starter
        {
            // After parse this holds the token that followed the first -starter. That is the
            // original text when it is gui or afp in any case, and an empty string for any other
            // token. validateSendOrReceive honours -verbose only while this is empty or "cmd".
            get
            {
                return this._Starter;
            }
            set
            {
                this._Starter = value;
            }
        }

        /// <summary>
        /// JXプロトコルの処理を行うインスタンスのMessageIDに設定する値
        /// </summary>
        public string RelationID
        {
            // Read-only outside the class. parse fills it from the first token after -relationid;
            // otherwise it keeps the empty value given by the constructor.
            get
            {
                return this._RelationID;
            }
        }

        /// <summary>
        /// プロセスの排他制御。
        /// </summary>
        public Privano.Neo.Common.ExclusiveControl ExclusiveControl
        {
            // The constructor defaults this to NotWait. validateSendOrReceive changes it only for
            // -ExclusiveControl values wait or notwait (any case); any other value makes
            // validation fail with 20101865.
            get
            {
                return this._ExclusiveControl;
            }
            set
            {
                this._ExclusiveControl = value;
            }
        }

        /// <summary>
        /// 実行ファイルのコマンド行文字列。
        /// </summary>
        public string CommandLineString
        {
            // parse writes the flags and quoted values here, and Get then appends the data file
            // switch and trims the result. A worked example is given at the end of parse.
            get
            {
                return this._CommandLineString;
            }
            set
            {
                this._CommandLineString = value;
            }
        }

        /// <summary>
        /// 共通パーツに渡す日本語のメッセージを格納する。
        /// </summary>
        public string Message
        {
            // parse stores the help resource text here for a help request and for each syntax
            // error it reports. setContinuousReceiveProperties can replace it with the fixed
            // message from Common.
            get
            {
                return this._Message;
            }
            set
            {
                this._Message = value;
            }
        }

        /// <summary>
        /// アラートで表示するヘルプのメッセージを格納する。
        /// </summary>
        public string HelpMessage
        {
            get
            {
                return this._HelpMessage;
            }
            set
            {
                this._HelpMessage = value;
            }
        }
        #region Properties

        /// <summary>
        /// Combined flag value, built by OR-ing together each VerboseCandidates member named in
        /// -verbose. validateSendOrReceive resets it to InitialValue before combining, so the
        /// result always includes InitialValue's bits. It falls back to None when the program was
        /// started by another program.
        /// </summary>
        private VerboseCandidates _verbose;

        /// <summary>
        /// コンソール表示。
        /// </summary>
        public VerboseCandidates Verbose
        {
            get
            {
                return this._verbose;
            }
        }

        #endregion

        #region メソッド

        /// <summary>
        /// 引数を解析して、NeoJxで使用するインスタンスを取得する。
        /// </summary>
        /// <param name="args">
        /// 引数の配列。
        /// </param>
        /// <returns>
        /// 解析結果。
        /// </returns>
        public ParseResult Get(string[] args)
        {
            // INFO:起動パラメータの解析メソッドが開始されたことをログへ出力
            Logging.DebugBegan();

            // 失敗を返却する。
            ParseResult ret = ParseResult.Fail;

            // Parsing, validation, settings loading and command-string assembly all run inside
            // this try. An exception from any of them, including lookups of absent table rows or
            // columns, is logged as 20101861, and Get returns Fail instead of throwing.
            try
            {
                // 引数を解析する。
                ParseResult subRet = parse(args);

                // 解析結果が失敗または出力不足だった場合は、処理を抜ける。
                if (subRet != ParseResult.Success)
                {
                    // Help and Fail pass straight through. On Help the caller finds the help text
                    // that parse stored in Message; on Fail the specific error has already been
                    // logged.
                    return subRet;
                }

                // 必須項目の出力チェック。

                // Userがなければエラー。
                if (!parseResult.ContainsKey("User"))
                {
                    // FATAL:起動パラメータ解析メッセージ
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101101", Utility.GetValueOfStatements("JxcName"));
                    // Required keys can only be checked once the whole argument list is in
                    // parseResult, because parse records whatever valid pairs it sees. An absent
                    // -User is logged as 20101101.
                    return ret;
                }

                // SendOrReceiveがなければエラー。
                if (!parseResult.ContainsKey("SendOrReceive"))
                {
                    // FATAL:起動パラメータ解析メッセージ
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101103", Utility.GetValueOfStatements("JxcName"));
                    // An absent -SendOrReceive logs 20101103. validateSendOrReceive uses the same
                    // code for an unrecognised mode value.
                    return ret;
                }

                // SendOrReceive, File, SendDataFileName, ReceiveDataFileName
                // はSendOrReceiveの値によって出力条件が変わるので、それに対する検査。
                if (!this.validateSendOrReceive())
                {
                    // This must run before getSettingData. It creates JxMethodInstance, which
                    // setSendProperties and setContinuousReceiveProperties cast and fill, and it
                    // fixes IsDecompress, which the receive setter copies.
                    return ret;
                }

                // Fileがなければ、空文字をセット。
                if (!parseResult.ContainsKey("File"))
                {
                    // BoxReceive does not require -File, so the key can be absent here. Storing an
                    // empty string keeps the dictionary indexer below from throwing
                    // KeyNotFoundException and passes "" to the settings reader.
                    parseResult["File"] = "";
                }
                // 送信情報ファイル、送受信データファイル情報から、Sender、Receiverのデータを読み込む。
                if (!this.getSettingData(
                    this.parseResult["User"],
                    this.parseResult["File"],
                    this.parseResult["SendOrReceive"]))
                {
                    // getSettingData logs its own failure code before returning false, so this
                    // just returns Fail.
                    return ret;
                }

                // 引数を生成する。
                // Send
                if (JxMethodInstance.SendOrReceive == Common.SendOrReceive.Send)
                {

                    // parse leaves -SendDataFileName and its value out of the command string. Here
                    // the name resolved by setSendProperties is appended: the argument value if
                    // one was given, otherwise JXC_DataFileName. Example: "-User "u" -File "f"
                    // -SendOrReceive "send" " gains -SendDataFileName "out.dat".
                    Send send = (Send)JxMethodInstance;
                    _CommandLineString += string.Format("{0} \"{1}\"", "-SendDataFileName", send.DataFileName);

                }
                // Receive
                else if (JxMethodInstance.SendOrReceive == Common.SendOrReceive.Receive)
                {
                    Receive receive = (Receive)JxMethodInstance;
                    // Plain Receive reports the data file name of entry 0 only.
                    // setContinuousReceiveProperties keys Parameters by record index from 0 and
                    // fails when there are no Receive records, so key 0 exists whenever this line
                    // is reached.
                    _CommandLineString += string.Format("{0} \"{1}\"", "-ReceiveDataFileName", receive.Parameters[0].ReceiveDataFileName);
                }
                // Box Receive
                else if (JxMethodInstance.SendOrReceive == Common.SendOrReceive.BoxReceive)
                {
                    // BoxReceive reports every record as alternating File and ReceiveDataFileName
                    // values, in the dictionary's enumeration order.
                    // parseContinuousReceiveFilesParameter reads the same alternating layout when
                    // it is passed back in.
                    Receive receive = (Receive)JxMethodInstance;
                    StringBuilder ReceiveDataFileNameBuilder = new StringBuilder();

                    foreach (int id in receive.Parameters.Keys)
                    {
                        ReceiveDocumentParameters receiveParam = receive.Parameters[id];
                        ReceiveDataFileNameBuilder.Append(receiveParam.File);
                        ReceiveDataFileNameBuilder.Append(",");
                        ReceiveDataFileNameBuilder.Append(receiveParam.ReceiveDataFileName);
                        ReceiveDataFileNameBuilder.Append(",");
                    }

                    // The loop leaves one trailing comma. Example: entries (A, a.dat) and (B,
                    // b.dat) build "A,a.dat,B,b.dat,", and this removes the final comma. The
                    // length guard covers an empty Parameters dictionary.
                    if (0 < ReceiveDataFileNameBuilder.Length)
                    {
                        ReceiveDataFileNameBuilder.Remove(ReceiveDataFileNameBuilder.Length - 1, 1);
                    }
                    // The whole list goes into one quoted argument after the switch name.
                    _CommandLineString += string.Format("{0} \"{1}\"", "-ReceiveDataFileName", ReceiveDataFileNameBuilder);
                }

                // Removes the trailing space that parse leaves after each token. It also removes
                // the leading space left when parse added nothing before the appended switch.
                _CommandLineString = _CommandLineString.Trim();

                // 成功
                ret = ParseResult.Success;
            }
            catch (Exception ex)
            {
                // FATAL:予期せぬエラー。
                PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101861", Utility.GetValueOfStatements("JxcName"), ex.Message);
            }

            // ret is still Fail on every path that did not reach the assignment inside the try,
            // including after the catch.
            return ret;
        }

        /// <summary>
        /// この設定ユーティリティから設定情報を取得する。
        /// </summary>
        /// <returns>
        /// 設定情報の各要素の値。
        /// </returns>
        public string getSystemSettings(string key)
        {
            // A public wrapper over Common.GetSystemSettings. validateSendOrReceive reads
            // JXWatchTimerForNoReply through it, and setNetworkTrace reads OutPutNetworkTraceFile.
            Logging.DebugBegan();
            return Common.GetSystemSettings(key);
        }
        #endregion


        #region プライベートメソッド

        /// <summary>
        /// 起動パラメータの解析処理
        /// </summary>
        /// <returns>true = 成功 / false = 失敗</returns>
        private ParseResult parse(string[] args)
        {
            // INFO:起動パラメータの解析開始メッセージ
            Logging.DebugBegan();

            // 返却する解析結果。
            ParseResult ret = ParseResult.Fail;

            // ヘルプ指示があるかを確認する。
            foreach (string arg in args)
            {
                // ヘルプ指示。
                if (arg.ToLower().Equals("-?") || arg.ToLower().Equals("-help"))
                {
                    // A help request wins over everything else. Any -? or -help, in any case and
                    // at any position, returns Help before the argument count or any other option
                    // is checked. _Message receives the help resource text.
                    _Message = getHelpMessage();
                    return ParseResult.Help;
                }
            }

            // 解析対象パラメータ数が足りない。指定不足として扱う。
            if (args.Length < 2)
            {
                // FATAL:起動パラメータ不足メッセージ
                PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101862", Utility.GetValueOfStatements("JxcName"));
                // Fewer than two arguments cannot form one name/value pair, so this logs 20101862
                // and fails. An empty array also ends here, because the help loop above does
                // nothing for it.
                _Message = getHelpMessage();
                return ret;
            }
            // 解析対象パラメータ数がある。
            else
            {
                // Starter指定
                for (int idx = 0; idx < args.Length; idx++)
                {
                    // This first pass takes only the first -starter. gui and afp are stored with
                    // their original letter case. Any other following token is stored as an empty
                    // string, which validateSendOrReceive treats like a direct command-line start.
                    if (args[idx].ToLower().Equals("-starter"))
                    {
                        // Starter指定時は次にGUIとAFPしか指定できないからチェックしる。
                        if (args[idx + 1].ToLower().Equals("gui"))
                        {
                            parseResult.Add("Starter", args[idx + 1]);
                            break;
                        }
                        else if (args[idx + 1].ToLower().Equals("afp"))
                        {
                            parseResult.Add("Starter", args[idx + 1]);
                            break;
                        }

                        // それ以外が指定されたらブランクを設定する。
                        parseResult.Add("Starter", string.Empty);
                        break;
                    }
                }
                // _Starter is overwritten only when -starter was seen, so a value set through the
                // Starter property survives otherwise.
                if (parseResult.ContainsKey("Starter"))
                {
                    // 取得した、-starter 以降を保持
                    _Starter = parseResult["Starter"];
                }

                // -relationid 指定
                for (int idx = 0; idx < args.Length; idx++)
                {
                    // The value is simply the next token. Unlike the main loop below, this pass
                    // does not reject a value that starts with '-'.
                    if (args[idx].ToLower().Equals("-relationid"))
                    {
                        parseResult.Add("RelationID", args[idx + 1]);
                        break;
                    }
                }
                // Only the first -relationid counts. Later occurrences are skipped by the main
                // loop together with their values.
                if (parseResult.ContainsKey("RelationID"))
                {
                    // 取得した、-RelationID 以降を保持
                    _RelationID = parseResult["RelationID"];
                }

                // 解析する。
                for (int idx = 0; idx < args.Length; idx++)
                {
                    // "-starter xxx" の名前/値の取得処理をスキップする。
                    if (args[idx].ToLower().Equals("-starter"))
                    {
                        // -starter and -relationid were already handled by the passes above, and
                        // their keys are already in parseResult. Without this skip, the duplicate
                        // check below would report them as 20101878.
                        idx++;
                        continue;
                    }

                    // "-relationid xxx" の名前/値の取得処理をスキップする。
                    if (args[idx].ToLower().Equals("-relationid"))
                    {
                        idx++;
                        continue;
                    }

                    // Set when the current token matches a paramList name. If none matches, the
                    // token is reported as an unknown option.
                    bool isCorrectParam = false;

                    for (int paramIdx = 0; paramIdx < paramList.Length; paramIdx++)
                    {
                        // Names match case-insensitively with '-' prepended, so "-user" and
                        // "-USER" both store the key "User". parseResult therefore always uses
                        // paramList's spelling. -? and -Help are listed too, but the help check
                        // above has already returned for them.
                        if (args[idx].ToLower().Equals("-" + paramList[paramIdx].ToLower()))
                        {
                            // 値を決定する。
                            string value = "";

                            // 値がある場合。
                            if ((idx + 1) < args.Length)
                            {
                                // 次の項目が、"-"から始まる場合は、当該項目がない扱いです。
                                if (args[idx + 1].StartsWith("-"))
                                {
                                    // FATAL:起動パラメータ不足メッセージ
                                    putOperationForMissingParameter(paramList[paramIdx]);

                                    _Message = getHelpMessage();
                                    // A next token that starts with '-' means this option has no
                                    // value. putOperationForMissingParameter logs the
                                    // option-specific code, for example 20101869 for File.
                                    return ret;
                                }
                                // 通常はこちら。
                                else
                                {
                                    // Any token that does not start with '-' is taken as the
                                    // value, including an empty string.
                                    value = args[idx + 1];
                                }
                            }
                            // 値がない場合
                            else
                            {
                                // FATAL:起動パラメータ出力のみ項目の値不足
                                putOperationForMissingParameter(paramList[paramIdx]);

                                // The option is the last argument, so no value can follow it. This
                                // is reported with the same option-specific code.
                                _Message = getHelpMessage();
                                return ret;
                            }

                            // 取得項目、値の一覧に、当該項目が、既に解析結果として登録されている場合は、エラー。
                            if (parseResult.ContainsKey(paramList[paramIdx]))
                            {
                                // FATAL:起動パラメータ入力の重複項目を宣言しています。
                                PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101878",
                                    Utility.GetValueOfStatements("JxcName"), paramList[paramIdx]);

                                _Message = getHelpMessage();
                                // Each option may appear only once. A second -File, even in a
                                // different letter case, logs 20101878 with the key name.
                                return ret;
                            }

                            // 取得項目、値の一覧に格納する。
                            parseResult.Add(
                                paramList[paramIdx],
                                value);

                            // 一致した。
                            isCorrectParam = true;
                            // paramList names are unique, so scanning can stop at the first match.
                            break;
                        }
                    }

                    // 一致する項目がない場合。
                    if (!isCorrectParam)
                    {
                        // FATAL:取得不能な項目の入力を宣言しています。
                        PutOperation(
                                Privano.Neo.Logging.OperationStatusType.FATAL,
                                "20101881",
                                Utility.GetValueOfStatements("JxcName"),
                                args[idx]);

                        _Message = getHelpMessage();

                        // The loop expects strict name/value alternation. For "-User u extra -File
                        // f", "extra" lands in a name position, matches nothing and fails with
                        // 20101881 naming "extra".
                        return ret;
                    }
                    // Together with the loop's own increment, this steps past the value just
                    // consumed, so idx lands on the next option name.
                    idx++;
                }

                // ここまで来た場合は、成功扱いです。
                ret = ParseResult.Success;

                // コマンド格納文字列。
                bool nextIsFile = false;

                // コマンドを再現するための文字列(_CommandLineString)を生成する。
                for (int idx = 0; idx < args.Length; idx++)
                {
                    // 先頭がスペースでない場合は、何か入力がある。

                    if (args[idx].Length > 0)
                    {
                        // "-"から始まっている場合は、コマンド項目。

                        if (args[idx].Substring(0, 1).Equals("-"))
                        {
                            // 同時起動は省略する。

                            if (args[idx].ToLower().Equals("-starter"))
                            {
                                // nextIsFile marks the next non-flag token for dropping, so
                                // neither "-starter" nor its value appears in the rebuilt string.
                                nextIsFile = true;
                            }
                            // 送信ファイル名 設定はコマンド再現できるように自動設定する
                            else if (args[idx].ToLower().Equals("-senddatafilename"))
                            {
                                // The send data file switch and its value are dropped here. Get
                                // appends the finally resolved name in their place.
                                nextIsFile = true;
                            }
                            // 受信ファイル名 設定はコマンド再現できるように自動設定する
                            else if (args[idx].ToLower().Equals("-receivedatafilename"))
                            {
                                // Handled the same way as the send switch. Get appends the receive
                                // file names built from the Receive parameters.
                                nextIsFile = true;
                            }
                            else
                            {
                                // コマンド格納文字列を編集する。
                                _CommandLineString += string.Format("{0} ", args[idx]);
                            }
                        }
                        // "-"から始まっていない場合は、ファイル名。
                        else
                        {
                            // 同時起動プログラムの指定があるなら、出力用としてはその項目をスキップ。
                            if (nextIsFile)
                            {
                                // Only the single value after a dropped switch is skipped. Other
                                // flags are written as "name " and values as "\"value\" ".
                                // Example: -User u -Starter gui -SendOrReceive send gives "-User
                                // \"u\" -SendOrReceive \"send\" ".
                                nextIsFile = false;
                                continue;
                            }
                            // コマンド格納文字列を編集する。
                            _CommandLineString += string.Format("\"{0}\" ", args[idx]);
                        }
                    }
                }
            }

            // Success is returned only after the whole list was consumed without error and the
            // command string was rebuilt.
            return ret;
        }

        /// <summary>
        /// SendOrReceiveの値から必要な出力がされているかを調べます。
        /// </summary>
        /// <returns>true = 成功 / false = 失敗</returns>
        private bool validateSendOrReceive()
        {
            // INFO:起動パラメータの解析開始メッセージ
            Logging.DebugBegan();

            // Stays false for every early return, each preceded by its own log code.
            // JxMethodInstance may already be created when a later check fails.
            bool ret = false;

            // sendOrReceiveの値により必須項目を切り替える。
            switch (parseResult["SendOrReceive"].ToLower())
            {

                #region "Send"
                // The mode is matched after lowercasing, so "SEND" also works. Send requires -File
                // and excludes -ReceiveDataFileName, -IsDuplicateExitCode and -IsDecompress. These
                // exclusions are checked only after the Send instance exists.
                case "send":

                    // 送信情報ファイル名が指定されていなければエラー。
                    if (!parseResult.ContainsKey("File"))
                    {
                        // FATAL:起動パラメータに送信で送信情報ファイルのファイル名指定がありません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101102", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    this._JxMethodInstance = new Send(this.LogInstance);
                    this._JxMethodInstance.SendOrReceive = Common.SendOrReceive.Send;

                    // 受信ファイル名通知ファイル名が設定された際は、送信ファイル名設定と排他エラーのためエラー。
                    if (parseResult.ContainsKey("ReceiveDataFileName"))
                    {
                        // FATAL:起動パラメータに正しい入力がされていません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101882", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // -IsDuplicateExitCode[Off/On]が指定されていたら二重起動エラーとしてExitCode:201を返すか返さないかの設定項目と排他エラーのためエラー。
                    if (parseResult.ContainsKey("IsDuplicateExitCode"))
                    {
                        // FATAL:起動パラメータに正しい入力がされていません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101895", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // -IsDecompress[Off/On]が指定されていたら一時ファイル解凍化の設定項目と排他エラーのためエラー。
                    if (parseResult.ContainsKey("IsDecompress"))
                    {
                        // FATAL:起動パラメータに正しい入力がされていません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101898", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }
                    break;

                #endregion

                #region "Receive"
                // Receive requires -File and excludes -SendDataFileName and -MessageID. Unlike
                // Send, it accepts -IsDuplicateExitCode and -IsDecompress.
                case "receive":

                    // 受信情報ファイル名が指定されていなければエラー。
                    if (!parseResult.ContainsKey("File"))
                    {
                        // FATAL:起動パラメータに受信で受信情報ファイルのファイル名指定がありません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101102", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // 送信ファイル名は受信ファイルを行うために指定しない仕様です。送信ファイル名通知ファイル名と排他エラーのためエラー。
                    if (parseResult.ContainsKey("SendDataFileName"))
                    {
                        // FATAL:起動パラメータに正しい入力がされていません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101883", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // 電文IDは受信ファイルを行うために指定しない仕様です。電文IDと排他エラーのためエラー。
                    if (parseResult.ContainsKey("MessageID"))
                    {
                        // FATAL:起動パラメータに正しい入力がされていません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101884", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    this._JxMethodInstance = new Receive(this.LogInstance);
                    this._JxMethodInstance.SendOrReceive = Common.SendOrReceive.Receive;
                    break;

                #endregion

                 #region "Box Receive"
                // BoxReceive does not require -File; Get supplies "" when it is absent. It
                // excludes -SendDataFileName and -MessageID.
                case "boxreceive":

                    // 引数に送信ファイル名が設定された際は、ボックス受信では使用しないため出力チェックエラー。
                    if (parseResult.ContainsKey("SendDataFileName"))
                    {
                        // FATAL:送信ファイル名は受信ファイルを行うため対応しません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101885", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // 引数に電文IDが設定された際は、ボックス受信では使用しないため出力チェックエラー。
                    if (parseResult.ContainsKey("MessageID"))
                    {
                        // FATAL:電文IDは受信ファイルを行うため対応しません。
                        PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101886", Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    this._JxMethodInstance = new Receive(this.LogInstance);
                    this._JxMethodInstance.SendOrReceive = Common.SendOrReceive.BoxReceive;
                    break;

                #endregion

                #region その他

                // Any other mode text logs 20101103. Because of this, getSettingData's own default
                // case is never reached after a successful validation.
                default:
                    // FATAL:起動パラメータ解析メッセージ
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101103", Utility.GetValueOfStatements("JxcName"));
                    return ret;

                #endregion
            }

            // 共通項目出力。
            int tmpTimeout;

            // HTTPのタイムアウト時間取得。
            if (!int.TryParse(this.getSystemSettings("JXWatchTimerForNoReply"), out tmpTimeout))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101109", Utility.GetValueOfStatements("JxcName"),
                    this.getSystemSettings("JXWatchTimerForNoReply"));
                // The HTTP timeout comes from system settings, not from the arguments. A
                // non-integer setting logs 20101109 with the raw setting text.
                return ret;
            }

            // HTTPのタイムアウト時間出力。
            if (tmpTimeout < 1 || 999 < tmpTimeout)
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101109", Utility.GetValueOfStatements("JxcName"),
                    tmpTimeout.ToString());
                // Valid range is 1 to 999 inclusive. For example, 0 and 1000 fail with 20101109,
                // while 999 is accepted.
                return ret;
            }

            // Stored only after both checks pass, so HttpParameters never receives an out-of-range
            // timeout from here.
            this._JxMethodInstance.HttpParameters.Timeout = tmpTimeout;

            // トレースON/OFF
            if (parseResult.ContainsKey("IsTraceOn"))
            {
                // Accepts on or off in any case; any other value fails with 20101864. Every path
                // past this point calls setNetworkTrace, with false when the option is absent.
                if (parseResult["IsTraceOn"].ToLower().Equals("on"))
                {
                    this.setNetworkTrace(true);
                }
                else if (parseResult["IsTraceOn"].ToLower().Equals("off"))
                {
                    this.setNetworkTrace(false);
                }
                else
                {
                    // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101864", Utility.GetValueOfStatements("JxcName"),
                        parseResult["IsTraceOn"]);
                    return ret;
                }
            }
            else
            {
                // OFF
                this.setNetworkTrace(false);
            }

            // 二重起動時にExitCode:201を返すを確認
            if (parseResult.ContainsKey("IsDuplicateExitCode"))
            {
                // The accepted spellings are the enum member names in lowercase, so "off" and "on"
                // in any case work. Any other value fails with 20101893, and an absent option
                // leaves Off.
                if (parseResult["IsDuplicateExitCode"].ToLower().Equals(Common.IsDuplicateExitCode.Off.ToString().ToLower()))
                {
                    // 返さない場合
                    this._IsDuplicateExitCode = Common.IsDuplicateExitCode.Off;
                }
                else if (parseResult["IsDuplicateExitCode"].ToLower().Equals(Common.IsDuplicateExitCode.On.ToString().ToLower()))
                {
                    // 返す場合
                    this._IsDuplicateExitCode = Common.IsDuplicateExitCode.On;
                }
                else
                {
                    // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101893",
                        Utility.GetValueOfStatements("JxcName"), parseResult["IsDuplicateExitCode"]);
                    return ret;
                }
            }
            else
            {
                // 返さない
                this._IsDuplicateExitCode = Common.IsDuplicateExitCode.Off;
            }

            // プロセスの排他制御を確認。
            if (parseResult.ContainsKey("ExclusiveControl"))
            {
                // Only wait and notwait (any case) are accepted. When the option is absent, the
                // constructor's NotWait stays.
                if (parseResult["ExclusiveControl"].ToLower().Equals("wait"))
                {
                    this._ExclusiveControl = Common.ExclusiveControl.Wait;
                }
                else if (parseResult["ExclusiveControl"].ToLower().Equals("notwait"))
                {
                    this._ExclusiveControl = Common.ExclusiveControl.NotWait;
                }
                else
                {
                    // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                    PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101865", Utility.GetValueOfStatements("JxcName"),
                        parseResult["ExclusiveControl"]);
                    return ret;
                }
            }

            // コンソール表示--------------------------------------------------
            if (parseResult.ContainsKey("Verbose"))
            {
                // コマンドラインから直接起動された場合のみ有効。
                if (this._Starter.Equals(string.Empty) || this._Starter.ToLower().Equals("cmd"))
                {
                    // 起動パラメータに指定された"-verbose"に関する文字列(半角スペースを除いたもの)
                    string preFix = parseResult["Verbose"].Replace(" ", string.Empty);

                    // "+"文字列で、指定された"-verbose"を分割。
                    string[] preFixs = preFix.Split(new char[] { '+' });

                    // ここでクリアしておきます。
                    this._verbose = VerboseCandidates.InitialValue;

                    // 分割した配列数と同じ回数だけループ。
                    foreach (string preValue in preFixs)
                    {
                        // Each part between '+' signs, with spaces already removed, must equal a
                        // VerboseCandidates member name ignoring case. preFix is cleared per part
                        // so a failed lookup shows as empty. Example: two member names written "a
                        // + b" become "a+b", then the parts "a" and "b", and both are OR-ed in.
                        preFix = string.Empty;

                        // 列挙体の要素名の分の回数だけループ。
                        foreach (string str in Enum.GetNames(typeof(VerboseCandidates)))
                        {
                            // 分割した配列の要素名と、列挙体の要素名をすべて小文字にして、一致を検出。
                            if (preValue.ToLower().Equals(str.ToLower()))
                            {
                                // "-verbose"に指定された要素名に該当する値を"preFix"に格納。
                                preFix = str;

                                // Member names are distinct, so the first match is the only one.
                                break;
                            }
                        }

                        // 検出できなければ解析失敗。
                        if (preFix.Equals(string.Empty))
                        {
                            // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                            PutOperation(Privano.Neo.Logging.OperationStatusType.FATAL, "20101892", Utility.GetValueOfStatements("JxcName"),
                                parseResult["Verbose"]);
                            // An unknown part, including the empty part left by a leading or
                            // trailing '+', fails with 20101892 and the whole raw option text.
                            return ret;
                        }

                        // 合計値を設定します。
                        this._verbose = this._verbose | (VerboseCandidates)Enum.Parse(typeof(VerboseCandidates), preFix);
                    }
                }
                else
                {
                    // When another program started the process, -verbose is accepted without
                    // checking its value, and console output stays off.
                    this._verbose = VerboseCandidates.None;
                }
            }

            // データ通信一時情報退避ファイル削除するの確認
            if (parseResult.ContainsKey("IsDecompress"))
            {
                // Uses the same pattern as IsDuplicateExitCode: "off" or "on" in any case, Off
                // when absent, and 20101896 for any other value.
                if (parseResult["IsDecompress"].ToLower().Equals(Common.IsDecompress.Off.ToString().ToLower()))
                {
                    // データ通信一時情報退避ファイル削除しない
                    this._IsDecompress = Common.IsDecompress.Off;
                }
                else if (parseResult["IsDecompress"].ToLower().Equals(Common.IsDecompress.On.ToString().ToLower()))
                {
                    // データ通信一時情報退避ファイル削除する
                    this._IsDecompress = Common.IsDecompress.On;
                }
                else
                {
                    // FATAL:-IsDecompress パラメータの値に異常があります。
                    PutOperation(Logging.OperationStatusType.FATAL, "20101896",
                        Utility.GetValueOfStatements("JxcName"), parseResult["IsDecompress"]);
                    return ret;
                }
            }
            else
            {
                // データ通信一時情報退避ファイル削除しない
                this._IsDecompress = Common.IsDecompress.Off;
            }

            // All checks passed. JxMethodInstance exists, and the timeout, trace and flag fields
            // are set.
            ret = true;
            return ret;
        }

        /// <summary>
        /// アラートに表示するヘルプメッセージを取得する。
        /// </summary>
        /// <returns></returns>
        private string getHelpMessage()
        {
            // The help text is loaded from two resources. StringTableMultiLanguage supplies the
            // file name under "HelpContentsFileName", and that file is read from the assembly's
            // embedded resources.
            Logging.DebugBegan();

            string helpFileName = getString("HelpContentsFileName");

            // Reads the whole embedded resource as text. If GetManifestResourceStream finds no
            // resource, it returns null, the StreamReader constructor throws
            // ArgumentNullException, and Get's catch reports it.
            return new StreamReader(this.getStream(helpFileName)).ReadToEnd();
        }

        /// <summary>
        /// 送信情報ファイル、送受信データファイル情報から、Sender、Receiverのデータを読み込む。
        /// </summary>
        /// <param name="userName">読み込むUser属性の値。</param>
        /// <param name="fileName">送信情報ファイル or 受信情報ファイル名</param>
        /// <param name="sendOrReceive">送信 or 受信</param>
        /// <returns>true = 成功 / false = 失敗</returns>
        private bool getSettingData(string userName, string fileName, string sendOrReceive)
        {
            Logging.DebugBegan();

            // Set to true only after the tables are read and the mode-specific setter succeeds.
            bool ret = false;

            // 設定項目ユーティリティを生成する。
            Privano.Neo.Settings settings = new Privano.Neo.Settings();
            // ユーザ毎の独立情報を格納するデータセットを生成する。
            DataSet userList = Privano.Neo.Settings.CreateUserList();
            // 送信データ、受信データにまたがる情報を格納するデータセットを生成する。
            DataSet fileList = Privano.Neo.Settings.CreateFileList();
            // エラー情報を格納するエラーリストを生成する。
            ErrorList errorList = new ErrorList();

            // 生成した、オブジェクトを再使用するため、中身を削除する。
            userList.Clear();
            // 生成した、オブジェクトを再使用するため、中身を削除する。
            fileList.Clear();
            // 生成した、オブジェクトを再使用するため、中身を削除する。
            errorList.Clear();

            // 送信情報ファイルを読み込む。
            if (!settings.ReadFileEx(userName, fileName, userList, fileList, ref errorList, sendOrReceive))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101110",
                    Utility.GetValueOfStatements("JxcName"),
                    userName, fileName, errorList[0].ErrorMessage);

                // ReadFileEx returning false logs 20101110 with the user name, file name and the
                // message of the first errorList entry.
                return ret;
            }

            // Even when ReadFileEx reports success, any collected error still fails the load, with
            // the same code and the first message.
            if (errorList.Count > 0)
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101110",
                    Utility.GetValueOfStatements("JxcName"),
                    userName, fileName, errorList[0].ErrorMessage);

                return ret;
            }

            // 送受信データファイル情報.送受信種別が引数で指定された値(Send または Receive)と一致するレコードが存在しない場合、異常終了（処理終了０未満）。
            if (fileList.Tables[0].Rows.Count == 0)
            {
                // FATAL:起動パラメータ解析メッセージ 送受信データファイル情報に設定がありません。
                PutOperation(Logging.OperationStatusType.FATAL, "20101106",
                    Utility.GetValueOfStatements("JxcName"), userName, fileName, parseResult["SendOrReceive"]);

                // Only Tables[0] of the file data set is used here and by both setters. An empty
                // table logs 20101106 with the mode text from the arguments.
                return ret;
            }

            // receive and boxreceive share one setter, which gets the raw mode string so it can
            // set Receive or BoxReceive. The default case only guards, because
            // validateSendOrReceive has already rejected other values.
            switch (sendOrReceive.ToLower())
            {
                #region "Send"
                case "send":
                    if (!this.setSendProperties(
                        userName, fileName,
                        userList, fileList))
                    {
                        return ret;
                    }
                    break;
                #endregion

                #region "Receive, BoxReceive"
                case "receive":
                case "boxreceive":
                    if (!this.setContinuousReceiveProperties(
                        userName, fileName,
                        userList, fileList, sendOrReceive))
                    {
                        return ret;
                    }
                    break;
                #endregion

                default:
                    return ret;
            }

            // Reached only when the setter filled JxMethodInstance completely.
            ret = true;
            return ret;
        }

        /// <summary>
        /// 送信に必要なプロパティを設定する。
        /// </summary>
        /// <param name="userName">取得対象の[利用者名]。</param>
        /// <param name="fileName">取得対象の[送信情報ファイル名]。</param>
        /// <param name="user">[利用者毎の独立情報]。</param>
        /// <param name="files">[送信データファイル情報、送受信データファイル情報、受信データファイル情報]。</param>
        /// <returns></returns>
        private bool setSendProperties(
            string userName,
            string fileName,
            DataSet user,
            DataSet files)
        {
            Logging.DebugBegan();

            bool ret = false;

            // Only the first user row is read. Rows[0] throws when the table is empty, and Get's
            // catch logs that as 20101861.
            DataRow userRow = user.Tables[0].Rows[0];

            // Finds the Send row whose File equals the -File argument. If several rows match, the
            // first one is used.
            DataRow fileRow = this.getSendFile(fileName, files.Tables[0]);

            if (fileRow == null)
            {
                // FATAL:起動パラメータ解析メッセージ 送受信データファイル情報に登録されていない特定の利用者に対する送信情報ファイルを指定しています。
                PutOperation(Logging.OperationStatusType.FATAL, "20101104",
                    Utility.GetValueOfStatements("JxcName"),
                    "Send", fileName);

                // No Send row for this file name logs 20101104 with "Send" and the file name.
                return ret;
            }

            Send method;

            // 取得したSendの設定に、プロパティ値を代入する。
            method = (Send)this._JxMethodInstance;

            // 電文IDが指定された場合。
            if (parseResult.ContainsKey("MessageID"))
            {
                // MessageID can only reach this point in Send mode, because Receive and BoxReceive
                // reject it during validation.
                method.MessageID = parseResult["MessageID"];
            }

            // 送受信に必要な情報を多段に代入するリファレンスクラスに、プロパティをセットする。
            // JXPProtocol;
            if (!userRow["Protcol"].ToString().Equals(protocol))
            {
                // FATAL:起動パラメータ解析メッセージ Protcolの値が異常です。
                PutOperation(Logging.OperationStatusType.FATAL, "20101879",
                    Utility.GetValueOfStatements("JxcName"), userRow["Protcol"].ToString());

                // The Protcol column must equal the constant JXC exactly, with the same letter
                // case. Otherwise this logs 20101879 with the found value.
                return ret;
            }

            // User
            method.User = userRow["User"].ToString();

            // SendOrReceive;
            if (!fileRow["SendOrReceive"].ToString().ToLower().Equals("send"))
            {
                // FATAL:起動パラメータ解析メッセージ 送信情報ファイルと実行コマンドを確認して下さい。
                PutOperation(Logging.OperationStatusType.FATAL, "20101104",
                    Utility.GetValueOfStatements("JxcName"),
                      this.parseResult["SendOrReceive"],
                      fileRow["SendOrReceive"].ToString());

                // Rechecks, case-insensitively, that the selected row is a send entry. A mismatch
                // logs 20101104 with both mode texts.
                return ret;
            }

            method.SendOrReceive = Common.SendOrReceive.Send;

            // JXC_HostURL;
            method.HttpParameters.HostUrl = userRow["JXC_HostURL"].ToString();
            // JXC_UserURI;
            method.HttpParameters.UserUri = userRow["JXC_UserURI"].ToString();
            // JXC_UserSpecification;
            method.HttpParameters.UserSpecification = userRow["JXC_UserSpecification"].ToString();
            // JXC_SelfURI;
            method.HttpParameters.SelfUri = userRow["JXC_SelfURI"].ToString();
            // JXC_SelfSpecification;
            method.HttpParameters.SelfSpecification = userRow["JXC_SelfSpecification"].ToString();

            // JXC_ErrorRetryInterval;
            int errorRetryInterval;
            // Every numeric and boolean column below uses the same code, 20101862. The first
            // unparsable column stops the method without naming which column failed.
            if (!Int32.TryParse(userRow["JXC_ErrorRetryInterval"].ToString(), out errorRetryInterval))
            {
                /* FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。*/
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.ErrorRetryInterval = errorRetryInterval;

            // JXC_ErrorRetryCount;
            int errorRetryCount;
            if (!Int32.TryParse(userRow["JXC_ErrorRetryCount"].ToString(), out errorRetryCount))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.ErrorRetryCount = errorRetryCount;

            // JXC_IsHttpBasicCertification;
            bool isHttpBasicCertification;
            // bool.TryParse accepts "true" and "false" in any case, with surrounding whitespace
            // allowed. Values such as "1" or "yes" fail.
            if (!bool.TryParse(userRow["JXC_IsHttpBasicCertification"].ToString(), out isHttpBasicCertification))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsHttpBasicCertification = isHttpBasicCertification;

            // JXC_HttpUser;
            method.HttpParameters.HttpUser = userRow["JXC_HttpUser"].ToString();
            // JXC_HttpPassword;
            method.HttpParameters.HttpPassword = userRow["JXC_HttpPassword"].ToString();
            // JXC_ProxyMode;
            string proxyMode = userRow["JXC_ProxyMode"].ToString().ToLower();
            // The proxy mode is matched after lowercasing. An unrecognised value leaves ProxyMode
            // unchanged and raises no error.
            switch (proxyMode)
            {
                case "none":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.None;
                    break;
                case "proxysetting":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.ProxySetting;
                    // Proxy server and credentials are read only in proxysetting mode. The other
                    // modes leave those fields untouched.
                    method.HttpParameters.ProxyServer = userRow["JXC_ProxyServer"].ToString();
                    method.HttpParameters.ProxyUser = userRow["JXC_ProxyUser"].ToString();
                    method.HttpParameters.ProxyPassword = userRow["JXC_ProxyPassword"].ToString();
                    break;
                case "defaultproxy":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.DefaultProxy;
                    break;
            }
            // JXC_IsSSLCertification;
            bool isSslCertification;
            if (!bool.TryParse(userRow["JXC_IsSSLCertification"].ToString(), out isSslCertification))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsSslCertification = isSslCertification;

            // JXC_ClientCertificateType;
            method.HttpParameters.ClientCertificateType = userRow["JXC_ClientCertificateType"].ToString();
            // JXC_SSLCertificationFileName;
            method.HttpParameters.SslCertificationFileName = userRow["JXC_SSLCertificationFileName"].ToString();
            // JXC_SSLCertificationPassword;
            method.HttpParameters.SslCertificationPassword = userRow["JXC_SSLCertificationPassword"].ToString();

            // JXC_IsCompareCommonName;
            bool isCompareCommonName;
            if (!bool.TryParse(userRow["JXC_IsCompareCommonName"].ToString(), out isCompareCommonName))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsCompareCommonName = isCompareCommonName;

            // JXC_IsCheckCertificateRevocationList;
            bool isCheckCertificateRevocationList;
            if (!bool.TryParse(userRow["JXC_IsCheckCertificateRevocationList"].ToString(), out isCheckCertificateRevocationList))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsCheckCertificateRevocationList = isCheckCertificateRevocationList;

            // File;
            if (!fileName.Equals(fileRow["File"].ToString()))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                // The argument must equal the row's File value under case-sensitive string
                // equality; otherwise this fails with 20101862.
                return ret;
            }

            method.File = fileName;

            // JXC_FormatType;
            method.FormatType = fileRow["JXC_FormatType"].ToString();
            // JXC_DocumentType;
            method.DocumentType = fileRow["JXC_DocumentType"].ToString();

            /* JXC_DataFileName; */
            string senddatafilename = string.Empty;

            /* [-SendDataFileName]起動パラメータが送信ファイル名。 */
            if (parseResult.ContainsKey("SendDataFileName"))
            {
                // A -SendDataFileName argument overrides the JXC_DataFileName column of the
                // settings row.
                senddatafilename = this.parseResult["SendDataFileName"];
            }
            /* [-SendDataFileName]起動パラメータになっていない場合は、 */
            /* 設定ファイル[送受信データファイル情報]"JXC_DataFileName"が送信ファイル名。 */
            else
            {
                senddatafilename = fileRow["JXC_DataFileName"].ToString();
            }

            /* ファイル名が256文字を越える場合。 */
            if (senddatafilename.Length > 256)
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101887",
                    Utility.GetValueOfStatements("JxcName"), senddatafilename);
                // Up to 256 characters are allowed, so 257 characters fail with 20101887. The
                // receive paths allow at most 255.
                return ret;
            }
            /* ファイル名に問題がある場合。 */
            else if (!Privano.Neo.Common.IsFileNameCorrect(senddatafilename))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101887",
                    Utility.GetValueOfStatements("JxcName"), senddatafilename);
                // The name must also pass Common.IsFileNameCorrect, and a failure uses the same
                // 20101887 code.
                return ret;
            }

            method.DataFileName = senddatafilename;

            // JXCSend_CompressType;
            method.CompressType = fileRow["JXCSend_CompressType"].ToString();

            // JXCSend_IsRetryConnectionError;
            bool isRetryConnectionError;
            if (!bool.TryParse(fileRow["JXCSend_IsRetryConnectionError"].ToString(), out isRetryConnectionError))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsConnectionErrorRetry = isRetryConnectionError;

            // JXCSend_IsDeleteSendFile;
            bool isDeleteSendFile;
            if (!bool.TryParse(fileRow["JXCSend_IsDeleteSendFile"].ToString(), out isDeleteSendFile))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.IsDeleteSendFile = isDeleteSendFile;

            // JXCSend_IsDataBackup;
            bool isDataBackup;
            if (!bool.TryParse(fileRow["JXCSend_IsDataBackup"].ToString(), out isDataBackup))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.IsDataBackup = isDataBackup;

            // JXCSend_BackupFileNameType;
            Common.BackupFileNameType backupFileNameType = Common.BackupFileNameType.TypeA;
            // The type is matched in lowercase. An unrecognised value falls back to TypeA
            // silently.
            switch (fileRow["JXCSend_BackupFileNameType"].ToString().ToLower())
            {
                case "typea":
                    backupFileNameType = Common.BackupFileNameType.TypeA;
                    break;
                case "typeb":
                    backupFileNameType = Common.BackupFileNameType.TypeB;
                    break;
                case "typec":
                    backupFileNameType = Common.BackupFileNameType.TypeC;
                    break;
            }
            method.BackupFileNameType = backupFileNameType;

            // JXCSend_BackupFileName;
            method.BackupFileName = fileRow["JXCSend_BackupFileName"].ToString();
            // JXCSend_SaveFolderName;
            method.SaveFolderName = fileRow["JXCSend_SaveFolderName"].ToString();
            // JXCSend_extension;
            method.Extension = fileRow["JXCSend_Extension"].ToString();

            // ここまでうまく行けば、オーケーとする。
            ret = true;
            // true means every Send field was filled from the user row, the file row and the
            // arguments.
            return ret;
        }

        /// <summary>
        /// 連続受信に必要なプロパティを設定する。
        /// </summary>
        /// <param name="userName">取得対象の[利用者名]。</param>
        /// <param name="fileName">取得対象の[受信情報ファイル名]。</param>
        /// <param name="user">[利用者毎の独立情報]。</param>
        /// <param name="files">[送信データファイル情報、送受信データファイル情報、受信データファイル情報]。</param>
        /// <returns></returns>
        private bool setContinuousReceiveProperties(
            string userName,
            string fileName,
            DataSet user,
            DataSet files,
            string sendOrReceive)
        {
            Logging.DebugBegan();

            bool ret = false;

            // As in the send path, only the first user row is used.
            DataRow userRow = user.Tables[0].Rows[0];

            // The header is the first BoxReceive row in the table, found without using fileName.
            // Plain Receive therefore also needs a BoxReceive row, or it fails here with 20101104
            // and the label "BoxReceive".
            DataRow fileRow = this.getContinuousReceiveHeader(files.Tables[0]);

            if (fileRow == null)
            {
                // FATAL:起動パラメータ解析メッセージ 送受信データファイル情報に登録されていない特定の利用者に対する受信情報ファイルを指定しています。
                PutOperation(Logging.OperationStatusType.FATAL, "20101104",
                    Utility.GetValueOfStatements("JxcName"),
                    "BoxReceive", fileName);
                return ret;
            }

            // Every Receive row becomes one receive entry. An empty result logs 20101863 with the
            // user and file names.
            DataRow[] fileRows = this.getContinuousReceiveRecords(files.Tables[0]);

            if (fileRows.Length == 0)
            {
                // FATAL:起動パラメータ解析メッセージ登録された[送受信データファイル情報.データファイル名]に対する、指定されたパラメータが存在しません。
                PutOperation(Logging.OperationStatusType.FATAL, "20101863",
                    Utility.GetValueOfStatements("JxcName"), userName, fileName);
                return ret;
            }

            // 取得したReceiveの設定に、プロパティ値を代入する。
            JxMethod method = (Receive)this._JxMethodInstance;

            // 送受信に必要な情報を多段に代入するリファレンスクラスに、プロパティをセットする。
            // JXPProtocol
            if (!userRow["Protcol"].ToString().Equals(protocol))
            {
                // FATAL:起動パラメータ解析メッセージ Protcolの値が異常です。
                PutOperation(Logging.OperationStatusType.FATAL, "20101879",
                    Utility.GetValueOfStatements("JxcName"),
                    userRow["Protcol"].ToString());
                // Same exact-case Protcol check as for Send, logged with 20101879.
                return ret;
            }

            // User
            method.User = userRow["User"].ToString();

            // SendOrReceive
            if (!fileRow["SendOrReceive"].ToString().ToLower().Equals("boxreceive"))
            {
                // FATAL:起動パラメータ解析メッセージ 受信情報ファイルと実行コマンドを確認して下さい。
                PutOperation(Logging.OperationStatusType.FATAL, "20101104",
                    Utility.GetValueOfStatements("JxcName"));
                this._Message = this.util.GetFixedMessage();
            }

            // The Receive or BoxReceive choice follows the argument text, compared in upper case.
            // It does not follow the header row.
            if (sendOrReceive.ToUpper().Equals("Receive".ToUpper()))
            {
                method.SendOrReceive = Common.SendOrReceive.Receive;
            }
            else
            {
                method.SendOrReceive = Common.SendOrReceive.BoxReceive;
            }

            // JXC_HostURL
            method.HttpParameters.HostUrl = userRow["JXC_HostURL"].ToString();
            // JXC_UserURI
            method.HttpParameters.UserUri = userRow["JXC_UserURI"].ToString();
            // JXC_UserSpecification
            method.HttpParameters.UserSpecification = userRow["JXC_UserSpecification"].ToString();
            // JXC_SelfURI
            method.HttpParameters.SelfUri = userRow["JXC_SelfURI"].ToString();
            // JXC_SelfSpecification
            method.HttpParameters.SelfSpecification = userRow["JXC_SelfSpecification"].ToString();

            // JXC_NoFileRetryInterval
            int noFileRetryInterval;
            // The NoFile retry settings are read only in the receive path. They are stored on the
            // Receive instance, not in HttpParameters.
            if (!int.TryParse(userRow["JXC_NoFileRetryInterval"].ToString(), out noFileRetryInterval))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).NoFileRetryInverval = noFileRetryInterval;

            // JXC_NoFileRetryCount
            int noFileRetryCount;
            if (!int.TryParse(userRow["JXC_NoFileRetryCount"].ToString(), out noFileRetryCount))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).NoFileRetryCount = noFileRetryCount;

            // JXC_ErrorRetryInterval
            int errorRetryInterval;
            if (!int.TryParse(userRow["JXC_ErrorRetryInterval"].ToString(), out errorRetryInterval))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.ErrorRetryInterval = errorRetryInterval;

            // JXC_ErrorRetryCount
            int errorRetryCount;
            if (!int.TryParse(userRow["JXC_ErrorRetryCount"].ToString(), out errorRetryCount))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.ErrorRetryCount = errorRetryCount;

            // JXC_IsHttpBasicCertification
            bool isHttpBasicCertification;
            if (!bool.TryParse(userRow["JXC_IsHttpBasicCertification"].ToString(), out isHttpBasicCertification))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsHttpBasicCertification = isHttpBasicCertification;

            // JXC_HttpUser
            method.HttpParameters.HttpUser = userRow["JXC_HttpUser"].ToString();
            // JXC_HttpPassword
            method.HttpParameters.HttpPassword = userRow["JXC_HttpPassword"].ToString();
            // JXC_ProxyMode
            string proxyMode = userRow["JXC_ProxyMode"].ToString().ToLower();
            switch (proxyMode)
            {
                case "none":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.None;
                    break;
                case "proxysetting":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.ProxySetting;
                    method.HttpParameters.ProxyServer = userRow["JXC_ProxyServer"].ToString();
                    method.HttpParameters.ProxyUser = userRow["JXC_ProxyUser"].ToString();
                    method.HttpParameters.ProxyPassword = userRow["JXC_ProxyPassword"].ToString();
                    break;
                case "defaultproxy":
                    method.HttpParameters.ProxyMode = Common.ProxyMode.DefaultProxy;
                    break;
            }
            // JXC_IsSSLCertification
            bool isSslCertification;
            if (!bool.TryParse(userRow["JXC_IsSSLCertification"].ToString(), out isSslCertification))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsSslCertification = isSslCertification;

            // JXC_ClientCertificateType
            method.HttpParameters.ClientCertificateType = userRow["JXC_ClientCertificateType"].ToString();
            // JXC_SSLCertificationFileName
            method.HttpParameters.SslCertificationFileName = userRow["JXC_SSLCertificationFileName"].ToString();
            // JXC_SSLCertificationPassword
            method.HttpParameters.SslCertificationPassword = userRow["JXC_SSLCertificationPassword"].ToString();

            // JXC_IsCompareCommonName
            bool isCompareCommonName;
            if (!bool.TryParse(userRow["JXC_IsCompareCommonName"].ToString(), out isCompareCommonName))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsCompareCommonName = isCompareCommonName;

            // JXC_IsCheckCertificateRevocationList
            bool isCheckCertificateRevocationList;
            if (!bool.TryParse(userRow["JXC_IsCheckCertificateRevocationList"].ToString(), out isCheckCertificateRevocationList))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsCheckCertificateRevocationList = isCheckCertificateRevocationList;

            // File=fileName
            method.File = fileName;
            // JXCBox_ReceiveCount 1以上
            int receiveCount;
            // The receive count and the ReceiveInformationFileName come from the header row, not
            // from the per-record rows.
            if (!int.TryParse(fileRow["JXCBox_ReceiveCount"].ToString(), out receiveCount))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).ContinuousReceiveCount = receiveCount;
            // JXCBox_ReceiveInformationFileName
            ((Receive)method).ReceiveInformationFileName = fileRow["JXCBox_ReceiveInformationFileName"].ToString();
            // JXCBox_IsConnectionErrorRetry
            bool isConnectionErrorRetry;
            if (!bool.TryParse(fileRow["JXCBox_IsConnectionErrorRetry"].ToString(), out isConnectionErrorRetry))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            method.HttpParameters.IsConnectionErrorRetry = isConnectionErrorRetry;

            // JXCBox_IsAppliedDeleteDuplicated
            bool isAppliedDeleteDuplicated;
            // The Applied flag chooses where duplicate deletion is configured. When it is true,
            // the header's IsDeleteDuplicated applies to every record. When it is false, that
            // header column is never parsed and each record's own column is used.
            if (!bool.TryParse(fileRow["JXCBox_IsAppliedDeleteDuplicated"].ToString(), out isAppliedDeleteDuplicated))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            // JXCBox_IsDeleteDuplicated
            bool isDeleteDuplicated = false;
            // isDeleteDuplicated stays false unless the header's value is actually applied.
            if (isAppliedDeleteDuplicated)
            {
                if (!bool.TryParse(fileRow["JXCBox_IsDeleteDuplicated"].ToString(), out isDeleteDuplicated))
                {
                    // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                    PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                        Utility.GetValueOfStatements("JxcName"));
                    return ret;
                }
            }

            // JXCBox_IsPreprocessing
            bool isPreprocessing;
            if (!bool.TryParse(fileRow["JXCBox_IsPreprocessing"].ToString(), out isPreprocessing))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).IsPreprocessing = isPreprocessing;

            // JXCBox_IsAppliedAllReceiveFile
            bool isAppliedAllReceiveFile;
            // SaveOverWrite is the starting value. It applies to all records only when the
            // header's IsAppliedAllReceiveFile is true and the header mode parses.
            Common.MakeReceiveFileMode makeReceiveFileMode = Common.MakeReceiveFileMode.SaveOverWrite;
            if (!bool.TryParse(fileRow["JXCBox_IsAppliedAllReceiveFile"].ToString(), out isAppliedAllReceiveFile))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            // Only sequentialnumbergiving and saveoverwrite (any case) are accepted. Unlike backup
            // name types, an unknown mode here is an error.
            if (isAppliedAllReceiveFile)
            {
                switch (fileRow["JXCBox_MakeReceiveFileMode"].ToString().ToLower())
                {
                    case "sequentialnumbergiving":
                        makeReceiveFileMode = Common.MakeReceiveFileMode.SequentialNumberGiving;
                        break;
                    case "saveoverwrite":
                        makeReceiveFileMode = Common.MakeReceiveFileMode.SaveOverWrite;
                        break;
                    default:
                        // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                        PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                            Utility.GetValueOfStatements("JxcName"));
                        return ret;
                }
            }

            // JXCBox_IsRetry
            bool isRetry;
            if (!bool.TryParse(fileRow["JXCBox_IsRetry"].ToString(), out isRetry))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).IsRetry = isRetry;

            // JXCBox_IsNoReceiveFile
            bool isNoReceiveFile;
            if (!bool.TryParse(fileRow["JXCBox_IsNoReceiveFile"].ToString(), out isNoReceiveFile))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).IsNoReceiveFile = isNoReceiveFile;

            // JXCBox_IsMakeZeroByteFile
            bool isMakeZeroByteFile;
            if (!bool.TryParse(fileRow["JXCBox_IsMakeZeroByteFile"].ToString(), out isMakeZeroByteFile))
            {
                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                    Utility.GetValueOfStatements("JxcName"));
                return ret;
            }

            ((Receive)method).IsMakeZeroByteFile = isMakeZeroByteFile;

            // JXCBox_ZeroByteFileName
            ((Receive)method).ZeroByteFileName = fileRow["JXCBox_ZeroByteFileName"].ToString();

            // データ通信一時情報退避ファイル解凍化
            ((Receive)method).IsDecompress = this.IsDecompress;

            // ReceiveDataFileName= ReceiveDataFileNameの起動パラメータとして
            // カンマ区切り「、」に解析したList<>配列をセットする。
            List<string> receiveDataFileNameList = null;
            if (parseResult.ContainsKey("ReceiveDataFileName"))
            {
                // Splits the comma list, honouring quotes. For plain Receive, only element 0 is
                // used; for BoxReceive, the list is read as File and data file name pairs.
                receiveDataFileNameList = this.parseContinuousReceiveFilesParameter(parseResult["ReceiveDataFileName"]);
            }

            // 受信中に随時セットするParameters[index]に格納する複合値。
            string tmpReceiveDataFileName = string.Empty;

            // レコード分ループ。
            for (int idx = 0; idx < fileRows.Length; idx++)
            {
                // Each record gets a new entry object, starting from the record's own File,
                // format, document type and JXC_DataFileName.
                ReceiveDocumentParameters receiveDocumentParameters = new ReceiveDocumentParameters();
                // Files
                receiveDocumentParameters.File = fileRows[idx]["File"].ToString();
                // JXC_FormatType
                receiveDocumentParameters.FormatType = fileRows[idx]["JXC_FormatType"].ToString();
                // JXC_DocumentType
                receiveDocumentParameters.DocumentType = fileRows[idx]["JXC_DocumentType"].ToString();
                // JXC_DataFileName
                receiveDocumentParameters.ReceiveDataFileName = fileRows[idx]["JXC_DataFileName"].ToString();

                // JXCReceive_IsDeleteDuplicated
                bool isDeleteDuplicatedReceiveFile = false;

                // [起動パラメータ]で受信ファイル名が指定されている場合に使用する値。
                if (sendOrReceive.ToUpper().Equals("Receive".ToUpper()))
                {
                    if (receiveDataFileNameList != null)
                    {
                        // In plain Receive mode, every record takes the first list element, and
                        // any further elements are ignored.
                        tmpReceiveDataFileName = receiveDataFileNameList[0];
                        // 受信データファイル名が255文字を越える場合。
                        if (tmpReceiveDataFileName.Length > 255)
                        {
                            // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                            PutOperation(Logging.OperationStatusType.FATAL, "20101888",
                                Utility.GetValueOfStatements("JxcName"), tmpReceiveDataFileName);
                            // At most 255 characters are allowed, and the name must pass
                            // IsFileNameCorrect. Both failures log 20101888 with the offending
                            // name.
                            return ret;
                        }
                        // ファイル名に問題がある場合。
                        else if (!Privano.Neo.Common.IsFileNameCorrect(tmpReceiveDataFileName))
                        {
                            // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                            PutOperation(Logging.OperationStatusType.FATAL, "20101888",
                                Utility.GetValueOfStatements("JxcName"), tmpReceiveDataFileName);
                            return ret;
                        }
                        receiveDocumentParameters.ReceiveDataFileName = tmpReceiveDataFileName;
                    }
                }
                // [起動パラメータ]でBoxReceiveで受信ファイル名が指定されている場合に使用する値。
                else if (receiveDataFileNameList != null)
                {
                    int matchFileNameIdx = 0;

                    // Each list position is compared with the record's File, and the element after
                    // the match becomes its data file name. Example: list [A, a.dat, B, b.dat] and
                    // record File "B" match at index 2 and take "b.dat". Since the loop does not
                    // stop, the last match wins.
                    for (int jdx = 0; jdx < receiveDataFileNameList.Count; jdx++)
                    {
                        if (receiveDataFileNameList[jdx].Equals(receiveDocumentParameters.File))
                        {
                            matchFileNameIdx = jdx;
                            tmpReceiveDataFileName = receiveDataFileNameList[matchFileNameIdx + 1];

                            // 受信データファイル名が255文字を越える場合。
                            if (tmpReceiveDataFileName.Length > 255)
                            {
                                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                                PutOperation(Logging.OperationStatusType.FATAL, "20101888",
                                    Utility.GetValueOfStatements("JxcName"), tmpReceiveDataFileName);
                                return ret;
                            }
                            // ファイル名に問題がある場合。
                            else if (!Privano.Neo.Common.IsFileNameCorrect(tmpReceiveDataFileName))
                            {
                                // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                                PutOperation(Logging.OperationStatusType.FATAL, "20101888",
                                    Utility.GetValueOfStatements("JxcName"), tmpReceiveDataFileName);
                                return ret;
                            }
                            // Records whose File is not listed keep the JXC_DataFileName value
                            // from their own row.
                            receiveDocumentParameters.ReceiveDataFileName = tmpReceiveDataFileName;
                        }
                    }
                }

                // JXCReceive_ReceiveInformationFileName
                receiveDocumentParameters.ReceiveInformationFileName = fileRows[idx]["JXCReceive_ReceiveInformationFileName"].ToString();

                // [Box受信]の場合は[送受信データファイル情報.受信データファイル情報.同一ファイルの削除]ではなく、
                // [送受信データファイル情報.ボックス受信情報.ボックス受信毎の同一ファイル受信情報削除]を参照する。
                if (isAppliedDeleteDuplicated)
                {
                    // The header's value overrides each record's own JXCReceive_IsDeleteDuplicated
                    // column, and that column is not parsed in this case.
                    receiveDocumentParameters.IsDeleteDuplicated = isDeleteDuplicated;
                }
                // いずれでもない場合。
                else
                {
                    // JXCReceive_IsDeleteDuplicated
                    if (!bool.TryParse(fileRows[idx]["JXCReceive_IsDeleteDuplicated"].ToString(), out isDeleteDuplicatedReceiveFile))
                    {
                        // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                        PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                            Utility.GetValueOfStatements("JxcName"));
                        return ret;
                    }

                    // The record's own column applies, and an unparsable value fails with
                    // 20101862.
                    receiveDocumentParameters.IsDeleteDuplicated = isDeleteDuplicatedReceiveFile;
                }

                // [Box受信]の場合は[送受信データファイル情報.受信データファイル情報.受信ファイル作成モード]ではなく、
                // [送受信データファイル情報.ボックス受信情報]の受信ファイル作成モードを参照する。
                if (isAppliedAllReceiveFile)
                {
                    // One shared mode from the header overrides each record's own column.
                    receiveDocumentParameters.MakeReceiveFileMode = makeReceiveFileMode;
                }
                else
                {

                    // Each record's mode goes through makeReceiveFileMode, so that variable ends
                    // up holding the last record's mode. This does not matter here, because in
                    // this branch every record assigns its own mode first.
                    switch (fileRows[idx]["JXCReceive_MakeReceiveFileMode"].ToString().ToLower())
                    {
                        case "sequentialnumbergiving":
                            makeReceiveFileMode = Common.MakeReceiveFileMode.SequentialNumberGiving;
                            break;
                        case "saveoverwrite":
                            makeReceiveFileMode = Common.MakeReceiveFileMode.SaveOverWrite;
                            break;
                        default:
                            // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                            PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                                Utility.GetValueOfStatements("JxcName"));
                            return ret;
                    }
                    receiveDocumentParameters.MakeReceiveFileMode = makeReceiveFileMode;
                }

                // JXCReceive_IsDataBackup
                bool isDataBackup;
                // Each record must carry a parsable backup flag, or the whole setup fails with
                // 20101862.
                if (!bool.TryParse(fileRows[idx]["JXCReceive_IsDataBackup"].ToString(), out isDataBackup))
                {
                    // FATAL:起動パラメータ解析メッセージ パラメータの値に異常があります。
                    PutOperation(Logging.OperationStatusType.FATAL, "20101862",
                        Utility.GetValueOfStatements("JxcName"));
                    return ret;
                }

                receiveDocumentParameters.IsReceiveDataBackup = isDataBackup;

                // JXCReceive_BackupFileNameType
                Common.BackupFileNameType backupFileNameType = Common.BackupFileNameType.TypeA;
                // As in the send path, an unrecognised type falls back to TypeA silently.
                switch (fileRows[idx]["JXCReceive_BackupFileNameType"].ToString().ToLower())
                {
                    case "typea":
                        backupFileNameType = Common.BackupFileNameType.TypeA;
                        break;
                    case "typeb":
                        backupFileNameType = Common.BackupFileNameType.TypeB;
                        break;
                    case "typec":
                        backupFileNameType = Common.BackupFileNameType.TypeC;
                        break;
                }
                receiveDocumentParameters.BackupFileNameType = backupFileNameType;

                // JXCReceive_BackupFileName
                receiveDocumentParameters.BackupFileName = fileRows[idx]["JXCReceive_BackupFileName"].ToString();
                // JXCReceive_SaveFolderName
                receiveDocumentParameters.SaveFolderName = fileRows[idx]["JXCReceive_SaveFolderName"].ToString();
                // JXCReceive_extension
                receiveDocumentParameters.Extension = fileRows[idx]["JXCReceive_Extension"].ToString();

                // ReceiveはParametersにテーブル1行分を追加、BoxReceiveはParametersにテーブル1件分を追加。
                ((Receive)method).Parameters.Add(idx, receiveDocumentParameters);
            }

            // Parameters now holds keys 0 to n-1 in the order the records were selected. Get
            // relies on key 0 for plain Receive.
            ret = true;
            return ret;
        }

        /// <summary>
        /// 指定された設定ファイルを基に、ネットワークトレース機能を起動する。
        /// </summary>
        /// <param name="traceSwitch">有効にするか。</param>
        private void setNetworkTrace(bool traceSwitch)
        {
            Logging.DebugBegan();

            try
            {
                string traceFilePath = this.getSystemSettings("OutPutNetworkTraceFile");
                // The configuration file is the entry assembly's path with ".config" added, passed
                // to Common.SetConfig together with the trace switch and the trace file path from
                // settings.
                string configFileName = Assembly.GetEntryAssembly().Location + ".config";

                // Errors are logged as 20101861 and not rethrown. validateSendOrReceive therefore
                // carries on even when the trace setting could not be applied.
                this.util.SetConfig(traceSwitch, traceFilePath, configFileName);
            }
            catch (Exception e)
            {
                // FATAL:起動パラメータ解析メッセージ 予期せぬエラー。
                PutOperation(Logging.OperationStatusType.FATAL, "20101861",
                    Utility.GetValueOfStatements("JxcName"), e.Message);
            }
        }

        /// <summary>
        /// 指定した利用者名が存在するかどうかを判定する。
        /// </summary>
        /// <param name="userName">検査する利用者名。</param>
        /// <param name="users">利用者情報。</param>
        /// <returns>true = 存在する。 / false = 存在しない。</returns>
        private bool existUser(string userName, DataTable users)
        {
            Logging.DebugBegan();

            bool ret = false;

            // The filter text is built by Utility.QualifyWhereCondition, which takes the user name
            // as a separate argument instead of joining it into the string here.
            string strWhere = Privano.Neo.Utility.QualifyWhereCondition("User = '{0}'", new string[] { userName });

            // 引数で指定された利用者名と一致するユーザ情報が存在する場合。
            if (users.Select(strWhere).Length != 0)
            {
                // true when at least one row matches the filter.
                ret = true;
            }

            return ret;
        }

        /// <summary>
        /// 送信模式用の情報を取得する。
        /// </summary>
        /// <param name="fileName">
        /// [送受信データファイル情報.File]と一致させる状態。
        /// </param>
        /// <param name="files">
        /// 検索対象の[送受信データファイル情報]。
        /// </param>
        /// <returns></returns>
        private DataRow getSendFile(string fileName, DataTable files)
        {
            Logging.DebugBegan();

            DataRow ret = null;

            // [Send]で指定された送信情報ファイル名
            DataRow[] rows = files.Select(Privano.Neo.Utility.QualifyWhereCondition("SendOrReceive = '{0}' AND File = '{1}'", new string[] { "Send", fileName }));

            if (rows.Length != 0)
            {
                // The first matching row is used, and null tells setSendProperties that nothing
                // matched.
                ret = rows[0];
            }

            return ret;
        }

        /// <summary>
        /// 連続受信における受信情報ファイル名を取得する。
        /// </summary>
        /// <param name="userName">検索する利用者名。</param>
        /// <param name="files">
        /// 検索対象の[送受信データファイル情報]。
        /// </param>
        /// <returns></returns>
        private string getContinuousReceiveFileName(string userName, DataTable files)
        {
            Logging.DebugBegan();

            string ret = "";

            // Matches BoxReceive rows for the given user and returns the File of the first one, or
            // "" when there is none.
            DataRow[] rows = files.Select(Privano.Neo.Utility.QualifyWhereCondition("SendOrReceive = '{0}' AND User = '{1}'", new string[] { "BoxReceive", userName }));

            if (rows.Length != 0)
            {
                ret = rows[0]["File"].ToString();
            }

            return ret;
        }

        /// <summary>
        /// "-ReceiveDataFileName" に指定されたカンマ区切りの値を分解する。
        /// BoxReceiveの場合は、受信情報ファイル名と受信データファイル名を交互に並べた値。
        /// Receiveの場合は、受信データファイル名。
        /// ダブルクォートで囲まれた値は、囲みを外し、連続したダブルクォートを1つに戻す。
        /// </summary>
        /// <param name="filesparameters">
        /// "-ReceiveDataFileName" に指定された値。
        /// </param>
        /// <returns>
        /// カンマ区切りで分解した値の一覧。
        /// </returns>
        private List<string> parseContinuousReceiveFilesParameter(string filesparameters)
        {
            Logging.DebugBegan();

            List<string> ret = new List<string>();

            // カンマ区切り指定なので、ファイル名検索の特異点を楽に回収するためにカンマで締めておきます。
            filesparameters += ",";

            // スペースなどを除去してファイル名検索のためのパターン。
            Regex regex = new Regex("\\s*(\"(?:[^\"]|\"\")*\"|[^,]*)\\s*,");

            for (Match match = regex.Match(filesparameters); match.Success; match = match.NextMatch())
            {
                // Example: the input ` A , "b,c" ,"x""y"` yields "A ", "\"b,c\"" and "\"x\"\"y\"".
                // After trimming and unquoting, the list is [A, b,c, x"y].
                string parafilename = match.Groups[1].Value;
                parafilename = parafilename.Trim();

                // Quotes are removed only when the trimmed value both starts and ends with one.
                // Doubled quotes inside the value are then collapsed to one.
                if (parafilename.StartsWith("\"") && parafilename.EndsWith("\""))
                {
                    parafilename = parafilename.Substring(1, parafilename.Length - 2);
                    parafilename = parafilename.Replace("\"\"", "\"");
                }

                // Empty values are kept. Input "A," becomes "A,," and produces [A, ""].
                ret.Add(parafilename);
            }

            return ret;
        }

        /// <summary>
        /// 連続受信における多段の場合の先頭項目設定を返す。
        /// </summary>
        /// <param name="files">検索対象の[送受信データファイル情報]。</param>
        /// <returns></returns>
        private DataRow getContinuousReceiveHeader(DataTable files)
        {
            Logging.DebugBegan();

            DataRow ret = null;

            // The first BoxReceive row is used as the header that holds the shared settings for
            // continuous receive.
            DataRow[] rows = files.Select(Privano.Neo.Utility.QualifyWhereCondition("SendOrReceive = '{0}'", new string[] { "BoxReceive" }));

            if (rows.Length != 0)
            {
                ret = rows[0];
            }

            return ret;
        }

        /// <summary>
        /// 連続受信における多段の場合の、多段受信する情報を返す。
        /// </summary>
        /// <param name="files">検索対象の[送受信データファイル情報]。</param>
        /// <returns></returns>
        private DataRow[] getContinuousReceiveRecords(DataTable files)
        {
            Logging.DebugBegan();

            string condition = string.Format("SendOrReceive = '{0}'", "Receive");

            // The filter uses only a constant value, so no argument text enters it. The rows come
            // back in the order DataTable.Select produces.
            return files.Select(condition);
        }

        /// <summary>
        /// メッセージが記述されたファイル。
        /// </summary>
        /// <param name="filename">ファイル名と拡張子。</param>
        /// <returns>
        /// 命令語入力によって起動方法が異なるのでファイルパスが統一できないため、
        /// その場でパスを返します。
        /// </returns>
        private Stream getStream(string filename)
        {
            Logging.DebugBegan();

            Assembly asm = Assembly.GetExecutingAssembly();

            string strBaseName = "Privano.Neo.JxClient.Resources";

            ResourceManager rmg = new ResourceManager(strBaseName, asm);

            // The manifest resource name is the namespace prefix plus the given file name.
            // GetManifestResourceStream returns null when no such embedded resource exists.
            string path = strBaseName + "." + filename;

            return asm.GetManifestResourceStream(path);
        }

        /// <summary>
        /// メッセージが記述されたファイルから値を取得する
        /// </summary>
        /// <param name="key">取得する値の名称</param>
        /// <returns>取得した値</returns>
        private string getString(string key)
        {
            Logging.DebugBegan();

            Assembly asm = Assembly.GetExecutingAssembly();
            string strBaseName = "Privano.Neo.JxClient.Resources.StringTableMultiLanguage";
            ResourceManager rmg = new ResourceManager(strBaseName, asm);
            // GetString looks the key up for the current UI culture and returns null when the key
            // is not found.
            return rmg.GetString(key);
        }

        /// <summary>
        /// 操作に対する結果を出力する
        /// </summary>
        /// <param name="state">処理結果フラグ</param>
        /// <param name="logId">識別子</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperation(Privano.Neo.Logging.OperationStatusType state, string logId, params string[] messages)
        {
            Logging.DebugBegan();

            // The date/time, ID and status fields are overwritten on every call. OperationAppend
            // then receives that call's message arguments.
            this._LogInstance.OperationDatetime = DateTime.Now;
            this._LogInstance.OperationID = logId;
            this._LogInstance.OperationStatus = state;

            this._LogInstance.OperationAppend(messages);
        }

        /// <summary>
        /// 対応する名前の値だけが設定されていないことが発覚した際の、
        /// エラーメッセージ出力処理をする。
        /// </summary>
        /// <param name="command">
        /// パラメータ
        /// </param>
        private void putOperationForMissingParameter(string command)
        {
            Logging.DebugBegan();

            // A flat table of option name and log code pairs, 14 pairs in all. The ? and Help
            // entries have empty codes, but parse returns Help for those options before this
            // method can be called.
            string[] messageTable = 
			{ 
				// 1.User
				"User",
				// FATAL:起動パラメータ解析メッセージ Userオプションが正しく設定されていません。
				"20101868",
				// ２.File
				"File",
				// FATAL:起動パラメータ解析メッセージ Fileオプションが正しく設定されていません。
				"20101869",
				// ３.SendOrReceive
				"SendOrReceive",
				// FATAL:起動パラメータ解析メッセージ SendOrReceiveオプションが正しく設定されていません。
				"20101871",
				// ４.SendDataFileName
				"SendDataFileName",
				// FATAL:起動パラメータ解析メッセージ SendDataFileNameオプションが設定されていません。
				"20101872",
				// ５.ReceiveDataFileName
				"ReceiveDataFileName",
				// FATAL:起動パラメータ解析メッセージ ReceiveDataFileNameオプションが設定されていません。
				"20101873",
				// ６.ExclusiveControl
				"ExclusiveControl",
				// FATAL:起動パラメータ解析メッセージ ExclusiveControlオプションが設定されていません。
				"20101874",
				// ７.IsTraceOn
				"IsTraceOn",
				// FATAL:起動パラメータ解析メッセージ IsTraceOnオプションが設定されていません。
				"20101875",
                // ８.Verbose
                "Verbose",
                // FATAL:起動パラメータ解析メッセージ Verboseオプションが設定されていません。
                "20101891",
				// ９.? 出力のみ
				"?",
				"",
				// Help 出力のみ
				"Help",
				"",
				// MessageID
				"MessageID",
				// FATAL:起動パラメータ解析メッセージ MessageIDオプションが設定されていません。
				"20101876",
				// Starter
				"Starter",
				// FATAL:起動パラメータ解析メッセージ Starterオプションが設定されていません。
				"20101877",
				// IsDuplicateExitCode
				"IsDuplicateExitCode",
				// FATAL:起動パラメータ解析メッセージ IsDuplicateExitCodeオプションが設定されていません。
				"20101894",
				// IsDecompress
				"IsDecompress",
				// FATAL:起動パラメータ解析メッセージ IsDecompressオプションが設定されていません。
				"20101897"
			};

            // The loop steps by two over names only, so i + 1 is always the matching code. Names
            // are compared ignoring case, and a name with no table entry logs nothing.
            for (int i = 0; i < messageTable.Length; i = i + 2)
            {
                if (command.ToUpper().Equals(messageTable[i].ToUpper()))
                {
                    // Table names are distinct, so at most one PutOperation call is made, with the
                    // code that matches the option.
                    PutOperation(Logging.OperationStatusType.FATAL, messageTable[i + 1], Utility.GetValueOfStatements("JxcName"));
                }
            }
        }
        #endregion

        #region クラス

        /// <summary>
        /// 起動パラメータの解析の結果
        /// </summary>
        public enum ParseResult
        {
            /// <summary>
            /// 成功。
            /// </summary>
            Success = 0,

            /// <summary>
            /// ヘルプ指示などにより、呼出し元においてヘルプや特別な処理が必要なとき。
            /// </summary>
            Help = 1,

            /// <summary>
            /// 失敗。
            /// </summary>
            Fail = 2
        }

        #endregion
    }
}
