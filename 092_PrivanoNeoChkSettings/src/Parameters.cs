/*
 * Parses and validates command-line options into static properties. Analyze turns the arguments
 * into an option-name to value map, CheckMainOptions fills in and resolves Mode, and
 * CheckSubOptions copies User, Flow and LogFile, rejects combinations the mode forbids and checks
 * that the named setting files exist. They must run in that order: the later two read the map
 * Analyze creates, and CheckSubOptions branches on the Mode that CheckMainOptions sets. Every
 * rejection is logged through CommonData.PutError and raised as a ChkSettingsException carrying a
 * ResultCodes value. HasHelpOption and Help stand apart and work directly on the raw arguments.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Privano.Neo.ChkSettings
{
    /// <summary>
    /// 引数を保持するクラス
    /// </summary>
    public class Parameters
    {
        /// <summary>
        /// 引数のオプション
        /// </summary>
        public enum Options
        {
            /// <summary>
            /// 起動Mode
            /// </summary>
            Mode,
            /// <summary>
            /// 利用者
            /// </summary>
            User,
            /// <summary>
            /// 帳票種別
            /// </summary>
            Flow,
            /// <summary>
            /// 出力ログファイル
            /// </summary>
            LogFile,
            /// <summary>
            /// ヘルプオプション
            /// </summary>
            Help
        }

        /// <summary>
        /// Parse結果
        /// </summary>
        public enum ParseResult
        {
            /// <summary>
            /// 成功
            /// </summary>
            Success,
            /// <summary>
            /// ヘルプ
            /// </summary>
            Help,
            /// <summary>
            /// 失敗
            /// </summary>
            Fail
        }

        /// <summary>
        /// オプションと指定値
        /// </summary>
        private static Dictionary<string, string> _options;

        /// <summary>
        /// インスタンス
        /// </summary>
        private static Parameters _instance = new Parameters();

        /// <summary>
        /// コンストラクタ
        /// </summary>
        private Parameters()
        {
            // The static _instance initializer runs this once, so every property starts empty and
            // Mode starts as none until the Check methods run.
            Mode = ModeValues.none;
            User = string.Empty;
            Flow = string.Empty;
            LogFile = string.Empty;
            // The map stays null until Analyze runs, so calling CheckMainOptions or
            // CheckSubOptions first fails on a null dictionary.
            _options = null;
        }

        /// <summary>
        /// 実行Mode
        /// </summary>
        public static ModeValues Mode
        {
            get;
            private set;
        }

        /// <summary>
        /// 指定利用者
        /// </summary>
        public static String User
        {
            get;
            private set;
        }

        /// <summary>
        /// 指定フロー
        /// </summary>
        public static String Flow
        {
            get;
            private set;
        }

        /// <summary>
        /// ログファイルパス
        /// </summary>
        public static String LogFile
        {
            get;
            private set;
        }

        /// <summary>
        /// ヘルプオプション文字列
        /// </summary>
        /// <param name="args"></param>
        /// <returns></returns>
        public static Boolean HasHelpOption(string[] args)
        {
            Logging.DebugBegan();
            // 値の初期化
            Boolean result = false;

            // Only an argument that is exactly "-?" or "-" plus "help" in any case counts; for
            // example "-HeLp" matches but "--help" and "/?" do not.
            foreach (string arg in args)
            {
                // Arguments of length 0 or 1 are skipped, so Substring(1) below always has at
                // least one character.
                if (arg.Length <= 1)
                { continue; }

                if (!arg.Substring(0, 1).Equals("-"))
                { continue; }

                if (arg.Substring(1).Equals("?"))
                {
                    result = true;
                    break;
                }

                if (arg.Substring(1).ToUpper().Equals("HELP"))
                {
                    result = true;
                    break;
                }
            }

            return result;
        }


        /// <summary>
        /// サブオプションがOptionsの値を持つかどうか
        /// </summary>
        /// <param name="arg"></param>
        /// <returns></returns>
        private static string checkOptionContains(string arg)
        {

            // 値の初期化
            var option = string.Empty;

            // Matching ignores case and returns the enum's own spelling, e.g. "-logfile" gives
            // "LogFile", which is the key form the rest of the class looks up.
            var type = typeof(Options);
            // オプション解析
            foreach (string member in System.Enum.GetNames(type))
            {
                // 引数のオプション部分が合致するか検索する
                if (arg.Length > 1)
                {
                    // Only the first character is dropped and it is not checked here, so "xuser"
                    // also gives "User"; Analyze checks the leading '-' itself where it expects an
                    // option.
                    if (arg.Substring(1).ToUpper().Equals(member.ToUpper()))
                    {
                        option = member;
                        break;
                    }
                }
            }

            // An empty string means no match; callers test for it with Equals(string.Empty).
            return option;

        }
        /// <summary>
        /// ヘルプ表示
        /// </summary>
        public static void Help()
        {
            Logging.DebugBegan();

            // リソースファイルのストリームを取得
            var stream = Utility.GetStreamOfResources(Utility.GetIndexValue("HelpFilePath"));

            // 読み込み
            using (var reader = new StreamReader(stream))
            {
                // Disposing the StreamReader also closes the resource stream.
                var result = reader.ReadToEnd();

                Console.Write(result);
            }

            return;
        }


        /// <summary>
        /// 引数解析
        /// </summary>
        /// <param name="args"></param>
        /// <returns></returns>
        public static void Analyze(string[] args)
        {
            Logging.DebugBegan();

            // Each call starts a new map, so options from an earlier call are discarded.
            _options = new Dictionary<string, string>();

            // 値の初期化
            string message = string.Empty;
            string messageId = string.Empty;
            // key is the parse state: empty means the next argument must be an option, non-empty
            // means it must be the value for that option.
            string key = string.Empty;
            string value = string.Empty;
            // 引数がない場合だけ起動モードを初期化する
            // ここだけ特殊処理
            if (args.Length < 1)
            {
                // With no arguments, Mode defaults to all and is stored in the map too, so
                // CheckMainOptions finds a Mode entry and keeps all.
                Mode = ModeValues.all;
                _options.Add("Mode", ModeValues.all.ToString());
                key = string.Empty;
                return;

            }
            else
            {
                foreach (string arg in args)
                {
                    // オプション項目を要求されている時は必ず要求値が来ること
                    if (key.Equals(string.Empty))
                    {
                        // A lone "-" or a one-character word where an option is expected is
                        // rejected with 20203022, as are words without a leading '-' and unknown
                        // names below.
                        if (arg.Length <= 1)
                        {     // オプションの長さは必ず2以上のはず
                            messageId = "20203022";
                            CommonData.PutError(messageId, arg);
                            message = CommonData.GetMessage(messageId, arg);
                            throw new ChkSettingsException(ResultCodes.Parameter, message);

                        }
                        else
                        {
                            if (!arg.Substring(0, 1).Equals("-"))
                            {
                                messageId = "20203022";
                                CommonData.PutError(messageId, arg);
                                message = CommonData.GetMessage(messageId, arg);
                                throw new ChkSettingsException(ResultCodes.Parameter, message);
                            }
                            else
                            {
                                key = checkOptionContains(arg);
                                if (key.Equals(string.Empty))
                                {
                                    messageId = "20203022";
                                    CommonData.PutError(messageId, arg);
                                    message = CommonData.GetMessage(messageId, arg);
                                    throw new ChkSettingsException(ResultCodes.Parameter, message);
                                }
                                else
                                {
                                    // 同じオプションが重複して指定された場合
                                    if (_options.Keys.Contains(key))
                                    {
                                        messageId = "20203021";
                                        CommonData.PutError(messageId);
                                        message = CommonData.GetMessage(messageId);
                                        throw new ChkSettingsException(ResultCodes.Parameter, message);

                                    }
                                    // An empty placeholder is stored at once, so a duplicate is
                                    // caught even before a value arrives, and a final option with
                                    // no value stays in the map with an empty value for the Check
                                    // methods to reject.
                                    _options.Add(key, string.Empty);
                                }
                            }
                        }
                    }
                    else
                    {
                        // オプションの指定値にオプションが来たので
                        if (!checkOptionContains(arg).Equals(string.Empty))
                        {
                            messageId = "20203020";
                            CommonData.PutError(messageId, key);
                            message = CommonData.GetMessage(messageId, key);

                            throw new ChkSettingsException(ResultCodes.Parameter, message);

                        }
                        else
                        {
                            // オプションとオプション設定値を分けて保持
                            _options.Remove(key);
                            // The placeholder is replaced with the real value and the state goes
                            // back to expecting an option; e.g. {"-mode","JXC","-user","u1"} gives
                            // Mode="JXC" and User="u1".
                            _options.Add(key, arg);
                            key = string.Empty;
                        }

                    }
                }
            }
        }

        /// <summary>
        /// 起動モードオプションをチェックする
        /// </summary>
        public static void CheckMainOptions()
        {
            Logging.DebugBegan();
            // 値の初期化
            string message = string.Empty;
            string messageId = string.Empty;
            string value = string.Empty;


            // 起動モードが指定されていない場合はallとする
            if (!_options.Keys.Contains(Parameters.Options.Mode.ToString()))
            {
                // The default is added before the loop starts, because adding to a Dictionary
                // while iterating its keys would throw InvalidOperationException.
                _options.Add("Mode", ModeValues.all.ToString());
            }

            // Only the Mode entry is acted on here; other keys are handled in CheckSubOptions.
            foreach (string option in _options.Keys)
            {
                if (!_options.TryGetValue(option, out value))
                {
                    // 取れないキーがあったので終了する

                    messageId = "20203010";
                    CommonData.PutError(messageId);
                    throw new ChkSettingsException(ResultCodes.Parameter);
                }

                // 実行Mode判定
                if (option.Equals(Parameters.Options.Mode.ToString()))
                {
                    // The value is lower-cased and compared with the enum member names, so "JXC",
                    // "Jxc" and "jxc" all select jxc.
                    if (value.ToLower().Equals(ModeValues.all.ToString()))
                    {
                        Mode = ModeValues.all;
                    }
                    else if (value.ToLower().Equals(ModeValues.jxc.ToString()))
                    {
                        Mode = ModeValues.jxc;
                    }
                    else if (value.ToLower().Equals(ModeValues.zgn.ToString()))
                    {
                        Mode = ModeValues.zgn;
                    }
                    else if (value.ToLower().Equals(ModeValues.flow.ToString()))
                    {
                        Mode = ModeValues.flow;
                    }
                    else if (value.ToLower().Equals(ModeValues.schedule.ToString()))
                    {
                        Mode = ModeValues.schedule;
                    }
                    else if (value.ToLower().Equals(ModeValues.filemonitor.ToString()))
                    {
                        Mode = ModeValues.filemonitor;
                    }
                    else
                    {
                        // 指定モード不正
                        messageId = "20203002";
                        CommonData.PutError(messageId, value);
                        message = CommonData.GetMessage(messageId, value);

                        throw new ChkSettingsException(ResultCodes.Parameter, message);

                    }

                }

            }

        }

        /// <summary>
        /// 何かオプションが指定されていたら
        /// </summary>
        public static void CheckSubOptions()
        {
            Logging.DebugBegan();
            // 値の初期化
            string message = string.Empty;
            string messageId = string.Empty;
            string value = string.Empty;

            // Each option's value is copied to its property; an empty value means the option was
            // given without a value, and that is an OptionValue error.
            foreach (string option in _options.Keys)
            {
                if (!_options.TryGetValue(option, out value))
                {
                    // 取れないキーがあった場合はThrowする
                    messageId = "20203020";
                    message = CommonData.GetMessage(messageId, option);
                    CommonData.PutError(messageId, option);
                    throw new ChkSettingsException(ResultCodes.Parameter, message);
                }

                if (option.Equals(Parameters.Options.User.ToString()))
                {
                    if (value.Equals(string.Empty))
                    {
                        // 20203003, 20203004 and 20203005 mark an empty value for User, Flow and
                        // LogFile.
                        messageId = "20203003";
                        message = CommonData.GetMessage(messageId);
                        CommonData.PutError(messageId);
                        throw new ChkSettingsException(ResultCodes.OptionValue, message);
                    }

                    User = value;
                }


                // 指定フロー
                if (option.Equals(Parameters.Options.Flow.ToString()))
                {
                    if (value.Equals(string.Empty))
                    {
                        messageId = "20203004";
                        message = CommonData.GetMessage(messageId);
                        CommonData.PutError(messageId);
                        throw new ChkSettingsException(ResultCodes.OptionValue, message);
                    }

                    Flow = value;
                }

                // 指定ファイル
                if (option.Equals(Parameters.Options.LogFile.ToString()))
                {
                    if (value.Equals(string.Empty))
                    {
                        messageId = "20203005";
                        message = CommonData.GetMessage(messageId);
                        CommonData.PutError(messageId);
                        throw new ChkSettingsException(ResultCodes.OptionValue, message);
                    }

                    LogFile = value;
                }
            }
            // 起動Modeによって指定できないサブオプションを判定する
            switch (Mode)
            {
                case ModeValues.all:
                    // One ID covers both checks in this mode, so it is set before either test; the
                    // option name goes into the message.
                    messageId = "20203011";
                    if (!User.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId
                            , "-User");
                        CommonData.PutError(messageId
                            , "-User");
                        throw new ChkSettingsException(ResultCodes.Parameter, message
                            );
                    }
                    if (!Flow.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId
                            , "-Flow");
                        CommonData.PutError(messageId
                                                   , "-Flow");
                        throw new ChkSettingsException(ResultCodes.Parameter, message
                            );
                    }
                    break;
                case ModeValues.jxc:
                    if (!Flow.Equals(string.Empty))
                    {
                        // Here, and for zgn and flow, each mode has its own ID and a single
                        // forbidden option.
                        messageId = "20203012";

                        message = CommonData.GetMessage(messageId
                            , "-Flow");
                        CommonData.PutError(messageId
                            , "-Flow");
                        throw new ChkSettingsException(ResultCodes.Parameter, message
                            );
                    }
                    break;
                case ModeValues.zgn:
                    if (!Flow.Equals(string.Empty))
                    {
                        messageId = "20203013";

                        message = CommonData.GetMessage(messageId
                            , "-Flow");
                        CommonData.PutError(messageId
                            , "-Flow");
                        throw new ChkSettingsException(ResultCodes.Parameter, message
                            );
                    }
                    break;
                case ModeValues.flow:
                    if (!User.Equals(string.Empty))
                    {
                        messageId = "20203014";

                        message = CommonData.GetMessage(messageId
                            , "-User");
                        CommonData.PutError(messageId
                            , "-User");
                        throw new ChkSettingsException(ResultCodes.Parameter, message
                            );
                    }
                    break;
                case ModeValues.schedule:
                    // Same two checks as mode all, under this mode's own ID.
                    messageId = "20203015";
                    if (!User.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId, "-User");
                        CommonData.PutError(messageId, "-User");
                        throw new ChkSettingsException(ResultCodes.Parameter, message);
                    }

                    if (!Flow.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId, "-Flow");
                        CommonData.PutError(messageId, "-Flow");
                        throw new ChkSettingsException(ResultCodes.Parameter, message);
                    }
                    break;
                case ModeValues.filemonitor:
                    // Same two checks as mode all, under this mode's own ID.
                    messageId = "20203016";
                    if (!User.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId, "-User");
                        CommonData.PutError(messageId, "-User");
                        throw new ChkSettingsException(ResultCodes.Parameter, message);
                    }

                    if (!Flow.Equals(string.Empty))
                    {
                        message = CommonData.GetMessage(messageId, "-Flow");
                        CommonData.PutError(messageId, "-Flow");
                        throw new ChkSettingsException(ResultCodes.Parameter, message);
                    }
                    break;
            }


            String settingFile = string.Empty;
            // Only jxc, zgn and flow name a setting file, and it is checked only when its option
            // was given; for example jxc with no User skips the check.
            switch (Mode)
            {
                case ModeValues.jxc:
                    if (!User.Equals(string.Empty))
                    {
                        settingFile = string.Format(@"{0}\{1}\{2}\{3}.xml",
                            Common.GetNeoRoot(),
                            "Settings",
                            "JX",
                            User);
                        try
                        {
                            var fileinfo = new FileInfo(settingFile);
                            // A missing file is turned into an exception so it shares the catch
                            // below with errors from building the FileInfo from a bad path; both
                            // become NotExist with 20203025.
                            if (!fileinfo.Exists) { throw new Exception(); }
                        }
                        catch (Exception ex)
                        {

                            messageId = "20203025";
                            message = CommonData.GetMessage(messageId
                                , "User", User);
                            CommonData.PutError(messageId, "User", User);
                            throw new ChkSettingsException(ResultCodes.NotExist, message, ex);
                        }

                    }
                    break;
                case ModeValues.zgn:
                    if (!User.Equals(string.Empty))
                    {
                        settingFile = string.Format(@"{0}\{1}\{2}\{3}.xml",
                            Common.GetNeoRoot(),
                            "Settings",
                            "ZGN",
                            User);
                        try
                        {
                            var fileinfo = new FileInfo(settingFile);
                            if (!fileinfo.Exists) { throw new Exception(); }
                        }
                        catch (Exception ex)
                        {
                            messageId = "20203025";
                            message = CommonData.GetMessage(messageId
                                , "User", User);
                            CommonData.PutError(messageId
                               , "User", User);
                            throw new ChkSettingsException(ResultCodes.NotExist, message, ex);
                        }

                    }
                    break;
                case ModeValues.flow:
                    if (!Flow.Equals(string.Empty))
                    {


                        // The Flow value names the file under Afp, e.g. Flow f1 gives
                        // R\Settings\Afp\f1.xml; a missing file is reported with 20203026.
                        settingFile = string.Format(@"{0}\{1}\{2}\{3}.xml",
                            Common.GetNeoRoot(),
                            "Settings",
                            "Afp",
                            Flow);
                        try
                        {
                            var fileinfo = new FileInfo(settingFile);
                            if (!fileinfo.Exists) { throw new Exception(); }
                        }
                        catch (Exception ex)
                        {

                            messageId = "20203026";
                            message = CommonData.GetMessage(messageId
                                , "Flow", Flow);
                            CommonData.PutError(messageId
                                , "Flow", Flow);
                            throw new ChkSettingsException(ResultCodes.NotExist, message, ex);
                        }

                    }
                    break;
            }


            // The log file need not exist yet: creating the FileInfo only tests that the path is
            // well formed, and a failure is reported as OptionValue with 20203027.
            if (!LogFile.Equals(string.Empty))
            {
                try
                {
                    var fileinfo = new FileInfo(LogFile);
                }
                catch (Exception ex)
                {
                    messageId = "20203027";
                    message = CommonData.GetMessage(messageId
                        , "LogFile", LogFile);
                    CommonData.PutError(messageId
                        , "LogFile", LogFile);
                    throw new ChkSettingsException(ResultCodes.OptionValue, message, ex);
                }
            }

        }
    }
}
