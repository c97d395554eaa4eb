/*
 * Parses and validates command-line options into static properties that the rest of the program
 * reads. Analyze turns the argument list into a map from option name to raw value.
 * CheckMainOptions sets Starter and Mode from that map, and CheckMode applies the Starter default
 * and requires a Mode. CheckSubOptions copies the remaining values, enforces which options each
 * mode requires or rejects, and then checks user settings or path syntax. The calls must run in
 * that order, because the later ones read the map built by Analyze and branch on the Mode already
 * set. Every rejection logs an error number through CommonData and throws AfpInfoException.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Privano.Neo.Afp.Info {

  /// <summary>
  /// Afp情報取得モジュール用パラメータ
  /// </summary>
  public class Parameters {
    /// <summary>
    /// Resets every static property to its "not given" value: none for the enums, an empty string
    /// for the texts and an empty array for Files. CheckSubOptions relies on these empty strings to
    /// tell a supplied option from an absent one, so a new property needs its default set here as
    /// well.
    /// </summary>
    private Parameters() {
      // 先に初期化が必要な変数
      Starter  = StarterValues.none;
      Mode   = ModeValues.none;

      // 後で初期化しても良い変数
      StatusFile  = string.Empty;
      ExecuteFile = string.Empty;
      OperationFile  = string.Empty;
      SupportFolder = string.Empty;
      User = string.Empty;
      Protocol = string.Empty;
      SendOrReceive = SendOrReceiveValues.none;
      Files = new string[0];
      RelationId = string.Empty;

	  _options = null;

    }
    /// <summary>
    /// Building this instance from the static initializer runs the private constructor once, before
    /// any static member is used, and that is how the defaults above are put in place.
    /// </summary>
    private static Parameters _instance = new Parameters();

    /// <summary>
    /// Holds each option the user gave, keyed by its canonical Options name, with its raw value
    /// text. It is null until Analyze runs, so any Check method called before Analyze fails on it.
    /// </summary>
    private static Dictionary<string, string> _options;

    /// <summary>
    /// オプション：[-Starter]
    /// </summary>
    static public StarterValues Starter { get; private set; }

    /// <summary>
    /// オプション：[-Mode]
    /// </summary>
    static public ModeValues Mode { get; private set; }

    /// <summary>
    /// オプション：[-StatusFile]
    /// </summary>
    static public string StatusFile { get; private set; }

    /// <summary>
    /// オプション：[-ExecuteFile]
    /// </summary>
    static public string ExecuteFile { get; private set; }

    /// <summary>
    /// オプション：[-OperationFile]
    /// </summary>
    static public string OperationFile { get; private set; }

    /// <summary>
    /// オプション：[-SupportFolder]
    /// </summary>
    static public string SupportFolder { get; private set; }

    /// <summary>
    /// オプション：[-User]
    /// </summary>
    static public string User { get; private set; }

    /// <summary>
    /// オプション：[-Protocol]
    /// </summary>
    static public string Protocol { get; private set; }

    /// <summary>
    /// オプション：[-SendOrReceive]
    /// </summary>
    static public SendOrReceiveValues SendOrReceive { get; private set; }

    /// <summary>
    /// オプション：[-Files]
    /// </summary>
    static public string[] Files { get; private set; }

    /// <summary>
    /// オプション：[-RelationId]
    /// </summary>
    static public string RelationId { get; private set; }

    /// <summary>
    /// オプション文字列の取得
    /// </summary>
    /// <param name="arg">オプションチェック対象文字列</param>
    /// <returns>選択オプション</returns>
    private static string checkOptionContains(string arg) {
      // Drops the first character of arg and compares the rest, ignoring case, with each Options
      // name; it returns the matching name spelled as in the enum, or an empty string. For
      // example, "-statusfile" returns "StatusFile". The method does not check which character was
      // dropped, so Analyze tests for the hyphen itself where that matters.
      string result = string.Empty;
      foreach (string one in Enum.GetNames(typeof(Options))) {
        // An empty argument would make Substring(1) throw, and this guard stops that;
        // one-character arguments are skipped as well.
        if (1 < arg.Length) {
          if (arg.Substring(1).ToUpper().Equals(one.ToUpper())) {
            result = one;
            break;
          }
        }
      }
      return result;
    }

    // --help
    public static void Help() {
      Logging.DebugBegan();

      // Reads the help text from a resource whose path is stored under the "HelpFilePath" index
      // key and writes it to the console unchanged.
      using (System.IO.Stream stream = ChkSettings.Utility.GetStreamOfResources(ChkSettings.Utility.GetIndexValue("HelpFilePath"))) {
        using (System.IO.StreamReader sr = new System.IO.StreamReader(stream)) {
          Console.Write(sr.ReadToEnd());
        }
      }
    }

    // オプションチェック
    public static bool HasHelpOption(string[] args) {
      Logging.DebugBegan();

      bool result = false;
      foreach (string arg in args) {
        // Every argument is checked, including ones in value position, so "-StatusFile -help"
        // still counts as a help request. "-?" matches exactly, and "-HELP" matches in any case.
        if (1 < arg.Length && arg.Substring(0, 1).Equals("-")) {
          if (arg.Substring(1).Equals("?")) {
            result = true;
            break;
          } else if (arg.Substring(1).ToUpper().Equals("HELP")) {
            result = true;
            break;
          }
        }
      }

      return result;
    }

    // エントリー	
    public static void Analyze(string[] args) {
      Logging.DebugBegan();

      // オプション格納先のDictionaryを生成
      _options = new Dictionary<string, string>();

      string message = string.Empty;
      string errorNumber = string.Empty;
      string optionName = string.Empty;
      // The loop alternates between two states: an empty optionName means the next argument must
      // be an option name, and otherwise it is that option's value. For example,
      // {"-Mode","status","-StatusFile","a.txt"} gives Mode=status and StatusFile=a.txt.
      foreach (string arg in args) {
        if (optionName.Equals(string.Empty)) {
          // setting switch name
          if (arg.Length <= 1) {
            // A bare "-" or an empty argument cannot name an option.
            errorNumber = "20202016";
            CommonData.PutError(errorNumber, arg);
            message = CommonData.GetMessage(errorNumber, arg);
            throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          else if (arg.Substring(0, 1).Equals("-")) {
            optionName = checkOptionContains(arg);
            if (optionName.Equals(string.Empty)) {
              errorNumber = "20202016";
              CommonData.PutError(errorNumber, arg);
              message = CommonData.GetMessage(errorNumber, arg);
              throw new AfpInfoException(ResultCodes.Parameter, message);
            }

            // Naming the same option twice, in any case, such as "-Mode" and "-mode", is rejected
            // here because both resolve to the same canonical key.
            if (_options.Keys.Contains(optionName)) {
              errorNumber = "20202015";
              CommonData.PutError(errorNumber);
              message = CommonData.GetMessage(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
            }
            // The empty value is a placeholder. If this option is the last argument, the
            // placeholder stays, and the Check methods then see an empty value.
            _options.Add(optionName, string.Empty);
          }
          else {
            errorNumber = "20202016";
            CommonData.PutError(errorNumber, arg);
            message = CommonData.GetMessage(errorNumber, arg);
            throw new AfpInfoException(ResultCodes.Parameter, message);
          }
        } else {
        // setting switch value
          if (!string.Empty.Equals(checkOptionContains(arg))) {
            errorNumber = "20202013";
            CommonData.PutError(errorNumber, optionName);
            message = CommonData.GetMessage(errorNumber, optionName);
            throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          // Puts the real value in place of the placeholder, then clears optionName so the next
          // argument is read as a name again.
          _options.Remove(optionName);
          _options.Add(optionName, arg);
          optionName = string.Empty;
        }
      }
    }

    // メインオプションの取得
    public static void CheckMainOptions() {
      Logging.DebugBegan();

      string message = string.Empty;

      string optionValue = string.Empty;
      //「-Mode」
      if (!_options.Keys.Contains(Options.Mode.ToString())) {
        CommonData.PutError("20202001");
        message = CommonData.GetMessage("20202001");
        throw new AfpInfoException(ResultCodes.Parameter, message);
      }

      // Only Starter and Mode are read in this pass. All other keys are left for CheckSubOptions.
      foreach (string key in _options.Keys) {
        if (!_options.TryGetValue(key, out optionValue)) {
          CommonData.PutError("20201510");
          throw new AfpInfoException(ResultCodes.Parameter);
        }
        if (key.Equals(Options.Starter.ToString())) {
          // The value is lowercased before it is compared with the enum names, so "CMD" and "Cmd"
          // both select StarterValues.cmd.
          if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.StarterValues.cmd.ToString())) {
            Starter = StarterValues.cmd;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.StarterValues.jxc.ToString())) {
            Starter = StarterValues.jxc;
          }
          else {
            CommonData.PutError("20202017");
            message = CommonData.GetMessage("20202017");
            throw new AfpInfoException(ResultCodes.Parameter, message);
          }
        }
        else if (key.Equals(Options.Mode.ToString())) {
          // For example, "-Mode Status" lowercases to "status" and sets ModeValues.status.
          if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.status.ToString())) {
            Mode = ModeValues.status;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.log.ToString())) {
            Mode = ModeValues.log;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.allcancelled.ToString())) {
            Mode = ModeValues.allcancelled;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.cancelled.ToString())) {
            Mode = ModeValues.cancelled;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.supportzip.ToString())) {
            Mode = ModeValues.supportzip;
          }
          else if (optionValue.ToLower().Equals(Privano.Neo.Afp.Info.ModeValues.operationlog.ToString())) {
            Mode = ModeValues.operationlog;
          }
          else {
            CommonData.PutError("20202002");
            message = CommonData.GetMessage("20202002");
            throw new AfpInfoException(ResultCodes.Parameter, message);
          }
        }
      }
    }

    // Mode
    public static void CheckMode() {
      Logging.DebugBegan();

      string errorNumber = string.Empty;
      string message = string.Empty;

      // デフォルトがある場合は、既にセットされているので除く
      if (Starter == StarterValues.none) {
        // 「cmd」
        Starter = StarterValues.cmd;
      }

      // 必須オプションのチェック
      if (Mode == ModeValues.none) {
        // Mode must be set by now, because CheckSubOptions chooses its rules by mode.
        CommonData.PutError("20202002");
        errorNumber = "20202002";
        message = CommonData.GetMessage(errorNumber);
        CommonData.PutError(errorNumber);
        throw new AfpInfoException(ResultCodes.Parameter, message);
      }
    }

    // サブオプションチェック
    public static void CheckSubOptions() {
      Logging.DebugBegan();

      string errorNumber = string.Empty;
      string message = string.Empty;
      string value = string.Empty;

      // This first pass copies each given sub-option into its property after checking the value.
      // The per-mode rules below only see the resulting properties.
      foreach (string key in _options.Keys) {
        if (!_options.TryGetValue(key, out value)) {
          errorNumber = "20202013";
          message = CommonData.GetMessage(errorNumber,key);
          CommonData.PutError(errorNumber,key);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }

        // 「-StatusFile」
        if (key.Equals(Options.StatusFile.ToString())) {
          // An empty value here comes from "-StatusFile" being the last argument. The other path
          // and name options below reject it the same way.
          if (value.Equals(string.Empty)) {
            errorNumber = "20202003";
            message = CommonData.GetMessage(errorNumber);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          StatusFile = value;
        }

        // 「-ExecuteFile」
        if (key.Equals(Options.ExecuteFile.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202005";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          ExecuteFile = value;
        }

        // 「-OperationFile」
        if (key.Equals(Options.OperationFile.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202004";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          OperationFile = value;
        }

        // 「-SupportFolder」
        if (key.Equals(Options.SupportFolder.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202024";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          SupportFolder = value;
        }

        // 「-User」
        if (key.Equals(Options.User.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202006";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          User = value;
        }

        // 「-Protocol」
        if (key.Equals(Options.Protocol.ToString())) {
          // An empty Protocol is accepted. Any other value must equal JXC or ZGN, ignoring case,
          // and it is stored as typed rather than uppercased.
          if (!value.Equals(string.Empty)) {
            if (!value.ToUpper().Equals(Common.Protocol.JXC.ToString())) {
              if (!value.ToUpper().Equals(Common.Protocol.ZGN.ToString())) {
                errorNumber = "20202030";
                message = CommonData.GetMessage(errorNumber, key);
                CommonData.PutError(errorNumber,key);
                throw new AfpInfoException(ResultCodes.OptionValue, message);
              }
            }
          }
          Protocol = value;
        }

        // 「-SendOrReceive」
        if (key.Equals(Options.SendOrReceive.ToString())) {
          // The lowercased value must equal a SendOrReceiveValues name exactly, so an empty value
          // fails. Enum.Parse then gets that same lowercased text and cannot fail.
          if (!Enum.GetNames(typeof(SendOrReceiveValues)).Contains(value.ToLower())) {
            errorNumber = "20202021";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber, key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          SendOrReceive = (SendOrReceiveValues)Enum.Parse(typeof(SendOrReceiveValues), value.ToLower());
        }
            
        // 「-Files」
        if (key.Equals(Options.Files.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202022";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber,key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          // Strips every double quote and splits on commas, so "\"a.txt,b.txt\"" gives
          // {"a.txt","b.txt"}. Empty entries are kept, so "a,,b" gives three items.
          Files = value.Replace("\"",string.Empty).Split(',');
        }

        // 「-RelationId」
        if (key.Equals(Options.RelationId.ToString())) {
          if (value.Equals(string.Empty)) {
            errorNumber = "20202022";
            message = CommonData.GetMessage(errorNumber, key);
            CommonData.PutError(errorNumber, key);
            throw new AfpInfoException(ResultCodes.OptionValue, message);
          }
          RelationId = value;
          // The RelationId is also handed to CommonData, in addition to being stored here.
          CommonData.SetRelationId(value);
        }
      }

      // This second pass enforces the per-mode rules on the stored properties. For status,
      // StatusFile is required, and ExecuteFile, OperationFile, SupportFolder, User and a
      // non-empty Protocol are each rejected with 20202010.
      if (Mode == ModeValues.status) {
        if (StatusFile.Equals(string.Empty)) {
          errorNumber = "20202007";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!ExecuteFile.Equals(string.Empty)) {
          errorNumber = "20202010";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!OperationFile.Equals(string.Empty)) {
          errorNumber = "20202010";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!SupportFolder.Equals(string.Empty)) {
          errorNumber = "20202010";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!User.Equals(string.Empty)) {
          errorNumber = "20202010";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }

        if (!Protocol.Equals(string.Empty)) {
          errorNumber = "20202010";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
      }
      else if (Mode == ModeValues.log) {
        // 「-OperationFile」と「-ExecuteFile」は必ず設定する
        if (OperationFile.Equals(string.Empty)) {
          errorNumber = "20202008";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (ExecuteFile.Equals(string.Empty)) {
          errorNumber = "20202008";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        // For log, after requiring OperationFile and ExecuteFile, StatusFile, SupportFolder, User
        // and a non-empty Protocol are each rejected with 20202011.
        if (!StatusFile.Equals(string.Empty)) {
          errorNumber = "20202011";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!SupportFolder.Equals(string.Empty)) {
          errorNumber = "20202011";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!User.Equals(string.Empty)) {
          errorNumber = "20202011";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }

        if (!Protocol.Equals(string.Empty)) {
          errorNumber = "20202011";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
      }
      else if (Mode == ModeValues.allcancelled) {
        // 「-User」は必ず設定する
        if (User.Equals(string.Empty)) {
          errorNumber = "20202009";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }

        // For allcancelled, after requiring User, StatusFile, ExecuteFile, OperationFile and
        // SupportFolder are each rejected with 20202012. Protocol is allowed because it chooses
        // which settings the check further down looks up.
        if (!StatusFile.Equals(string.Empty)) {
          errorNumber = "20202012";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!ExecuteFile.Equals(string.Empty)) {
          errorNumber = "20202012";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!OperationFile.Equals(string.Empty)) {
          errorNumber = "20202012";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!SupportFolder.Equals(string.Empty)) {
          errorNumber = "20202012";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
      }
      else if (Mode == ModeValues.cancelled) {

        // For cancelled, no option is required at this point. StatusFile, ExecuteFile,
        // OperationFile and SupportFolder are rejected with 20202023, and User, Protocol,
        // SendOrReceive and Files pass unchecked.
        if (!StatusFile.Equals(string.Empty)) {
          errorNumber = "20202023";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!ExecuteFile.Equals(string.Empty)) {
          errorNumber = "20202023";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!OperationFile.Equals(string.Empty)) {
          errorNumber = "20202023";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!SupportFolder.Equals(string.Empty)) {
          errorNumber = "20202023";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
      }
      else if (Mode == ModeValues.supportzip) {
        // 「-SupportFolder」は必ず設定する
        if (SupportFolder.Equals(string.Empty)) {
          errorNumber = "20202025";
          CommonData.PutError(errorNumber);
          message = CommonData.GetMessage(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }

        // For supportzip, after requiring SupportFolder, StatusFile, ExecuteFile, OperationFile,
        // User and a non-empty Protocol are each rejected with 20202026.
        if (!StatusFile.Equals(string.Empty)) {
          errorNumber = "20202026";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!ExecuteFile.Equals(string.Empty)) {
          errorNumber = "20202026";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!OperationFile.Equals(string.Empty)) {
          errorNumber = "20202026";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!User.Equals(string.Empty)) {
          errorNumber = "20202026";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
        if (!Protocol.Equals(string.Empty)) {
          errorNumber = "20202026";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.Parameter, message);
        }
      }
      else if (Mode == ModeValues.operationlog) {
          // 「-OperationFile」は必ず設定する
          if (OperationFile.Equals(string.Empty)) {
              errorNumber = "20202027";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }

          // 「-RelationId」は必ず設定する
          if (RelationId.Equals(string.Empty)) {
              errorNumber = "20202028";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }

          // For operationlog, after requiring OperationFile and RelationId, SupportFolder,
          // StatusFile, ExecuteFile, User and a non-empty Protocol are each rejected with
          // 20202029.
          if (!SupportFolder.Equals(string.Empty)) {
              errorNumber = "20202029";
              CommonData.PutError(errorNumber);
              message = CommonData.GetMessage(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          if (!StatusFile.Equals(string.Empty)) {
              errorNumber = "20202029";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          if (!ExecuteFile.Equals(string.Empty)) {
              errorNumber = "20202029";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          if (!User.Equals(string.Empty)) {
              errorNumber = "20202029";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }
          if (!Protocol.Equals(string.Empty)) {
              errorNumber = "20202029";
              message = CommonData.GetMessage(errorNumber);
              CommonData.PutError(errorNumber);
              throw new AfpInfoException(ResultCodes.Parameter, message);
          }
      }

      // This third pass checks the values themselves. For allcancelled, settings must exist for
      // User under at least one of the protocols that Protocol selects.
      if (Mode == ModeValues.allcancelled) {
        bool hasSettings = false;
        try {
          // An empty Protocol checks both JXC and ZGN, and finding either one is enough. JXC alone
          // checks only the first lookup, and ZGN only the second.
          if (Protocol.Equals(string.Empty) || (Protocol.ToUpper().Equals((Common.Protocol.JXC.ToString())))) {
            using (Privano.Neo.Afp.DataAccess.JxcSettings settings = new Privano.Neo.Afp.DataAccess.JxcSettings(User)) {
              if (settings.Exist()) {
                hasSettings = true;
              }
            }
          }

          if (Protocol.Equals(string.Empty) || (Protocol.ToUpper().Equals((Common.Protocol.ZGN.ToString())))) {
            Privano.Neo.Zgn.DataAccess.Settings settings = new Privano.Neo.Zgn.DataAccess.Settings(User);
            if (settings.Exist()) {
              hasSettings = true;
            }
          }
        }
        catch (Exception exp) {
          // Any failure while looking up settings becomes 20202018, and the original exception is
          // kept as the inner exception.
          errorNumber = "20202018";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          throw new AfpInfoException(ResultCodes.OptionValue, message, exp);
        }
        if (!hasSettings) {
          errorNumber = "20202018";
          message = CommonData.GetMessage(errorNumber);
          CommonData.PutError(errorNumber);
          // Error 20202018 is logged, but the exception thrown carries CommonData's fixed message
          // instead of the 20202018 text.
          message = CommonData.GetCommon().GetFixedMessage();
          throw new AfpInfoException(ResultCodes.OptionValue, message);
        }
      }
      else if (Mode == ModeValues.log) {
        // Constructing FileInfo only tests the path text. Errors the constructor raises for a
        // malformed path are caught here; whether the file exists is not checked.
        if (!OperationFile.Equals(string.Empty)) {
          try {
            System.IO.FileInfo fi = new System.IO.FileInfo(OperationFile);
          }
          catch (Exception exp) {
            errorNumber = "20202019";
            // The message is given the option name and its path, so the user can see which value
            // was rejected.
            message = CommonData.GetMessage(errorNumber, "OperationFile", OperationFile);
            CommonData.PutError(errorNumber, "OperationFile", OperationFile);
            throw new AfpInfoException(ResultCodes.OptionValue, message, exp);
          }
        }

        if (!ExecuteFile.Equals(string.Empty)) {
          try {
            System.IO.FileInfo fi = new System.IO.FileInfo(ExecuteFile);
          }
          catch (Exception exp) {
            errorNumber = "20202019";
            message = CommonData.GetMessage(errorNumber, "ExecuteFile", ExecuteFile);
            CommonData.PutError(errorNumber, "ExecuteFile", ExecuteFile);
            throw new AfpInfoException(ResultCodes.OptionValue, message, exp);
          }
        }
      }
      else if (Mode == ModeValues.status) {
        // For status, the same path-text check is applied to StatusFile.
        if (!StatusFile.Equals(string.Empty)) {
          try {
            System.IO.FileInfo fi = new System.IO.FileInfo(StatusFile);
          }
          catch (Exception exp) {
            errorNumber = "20202019";
            message = CommonData.GetMessage(errorNumber, "StatusFile", StatusFile);
            CommonData.PutError(errorNumber, "StatusFile", StatusFile);
            throw new AfpInfoException(ResultCodes.OptionValue, message, exp);
          }
        }
      }
      else if (Mode == ModeValues.operationlog) {
          // For operationlog, the same path-text check is applied to OperationFile.
          if (!OperationFile.Equals(string.Empty)) {
              try {
                  System.IO.FileInfo fi = new System.IO.FileInfo(OperationFile);
              }
              catch (Exception exp) {
                  errorNumber = "20202019";
                  message = CommonData.GetMessage(errorNumber, "OperationFile", OperationFile);
                  CommonData.PutError(errorNumber, "OperationFile", OperationFile);
                  throw new AfpInfoException(ResultCodes.OptionValue, message, exp);
              }
          }
      }
    }

  }
}
