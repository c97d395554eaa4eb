/*
 * Runs as the command-line entry point. It parses the options through Parameters, then runs the
 * operation chosen by Mode and prints a result message. A parameter error prints its message
 * followed by the help text. Each outcome is turned into the process exit code through
 * ChkSettings.Utility.ConvertResultToReturn, and unexpected exceptions only go to the debug log
 * with the Execution code.
 */
using Privano.Neo.Afp.DataAccess;
using System;
using System.Text;
using System.Windows.Forms;

namespace Privano.Neo.Afp.Info {
  static class Program {

    /// <summary>
    /// Holds the raw arguments so DoParameters can read them without taking a parameter.
    /// </summary>
    private static string[] _args;

    /// <summary>
    /// アプリケーションのメイン エントリ ポイントです。
    /// </summary>
    [STAThread]
    static void Main(string[] args) {
      Logging.DebugBegan();

      _args = args;

      Application.EnableVisualStyles();
      Application.SetCompatibleTextRenderingDefault(false);

      try {
        // パラメータファイルの読み込み {{
        DoParameters();
        // パラメータファイルの読み込み }}
      }
      catch (AfpInfoException exp) {
        // A help request prints only the help text. Every other parameter error prints its message
        // and two blank lines before the help text.
        if (exp.ResultCode != ResultCodes.Help) {
          Console.WriteLine(string.Format("{0}\r\n\r\n", exp.Message));
        }
        Parameters.Help();
        Environment.ExitCode = (int)ChkSettings.Utility.ConvertResultToReturn(exp.ResultCode);
        return;
      }
      catch (Exception exp) {
        // Unexpected errors while reading parameters are logged to debug and end with the failure
        // exit code.
        Logging.DebugException(exp);
        // Unexpected parse failures print nothing to the console; they go to the debug log and end
        // with the Execution result.
        Environment.ExitCode = (int)ChkSettings.Utility.ConvertResultToReturn(ResultCodes.Execution);
        return;
      }

      // Exactly one branch runs, because parsing has already required a Mode other than none.
      try{
        // パラメータに該当する処理を実行
        if (Parameters.Mode == ModeValues.status) {
          // Status処理
          DoOutputStatus();
        }
        else if (Parameters.Mode == ModeValues.log) {
          // Log処理
          DoOutputLog();
        }
        else if (Parameters.Mode == ModeValues.allcancelled) {
          // Cancel処理
          DoCancel();
        }
        else if (Parameters.Mode == ModeValues.cancelled) {
          // Cancel処理
          DoCancelSpecific();
        }
        else if (Parameters.Mode == ModeValues.supportzip) {
          // SupportZip処理
          DoSupportZip();
        }
        else if (Parameters.Mode == ModeValues.operationlog) {
          // OperationLog処理
          DoExtractOperationLog();
        }
      }
      catch (AfpInfoException exp) {
        // Write adds no newline after the message, unlike the parameter error path.
        Console.Write(exp.Message);
        Environment.ExitCode = (int)ChkSettings.Utility.ConvertResultToReturn(exp.ResultCode);
      }
      catch (Exception exp) {
        Logging.DebugException(exp);
        Environment.ExitCode = (int)ChkSettings.Utility.ConvertResultToReturn(ResultCodes.Execution);
      }
    }

    private static void wait() {
      Console.Read();
    }

    /// <summary>
    /// The help check runs before any parsing, so a help switch anywhere wins even if the other
    /// arguments are invalid. The four Parameters calls must keep this order, since each one reads
    /// what the one before it stored.
    /// </summary>
    static private void DoParameters(){
      Logging.DebugBegan();

      if (Parameters.HasHelpOption(_args)) {
        throw new AfpInfoException(ResultCodes.Help);
      }

      // ローカルコマンドの結果が格納された引数から、パラメータを取得
      try {

        // オプション文字列取得
        Parameters.Analyze(_args);

        // メインオプションの取得
        Parameters.CheckMainOptions();

        // 各モード使用時の注意点チェック
        Parameters.CheckMode();

        // サブオプションの取得
        Parameters.CheckSubOptions();
      }
      catch (AfpInfoException exp) {
        throw exp;
      }
      catch (Exception exp) {
        throw exp;
      }
    }

    static private void DoOutputStatus() {
      Logging.DebugBegan();

      StatusOption status = new StatusOption(Parameters.StatusFile);
      status.Execute();

      string message = CommonData.GetMessage("20202100", Parameters.StatusFile);
      CommonData.PutInfo("20202100", Parameters.StatusFile);
      Console.WriteLine(message);

    }

    static private void DoOutputLog() {
      Logging.DebugBegan();

      // Both paths are passed to LogOption, and a separate message is printed for each, operation
      // file first.
      LogOption log = new LogOption(Parameters.OperationFile, Parameters.ExecuteFile);
      log.Execute();

      string message = CommonData.GetMessage("20202200", Parameters.OperationFile);
      CommonData.PutInfo("20202200", Parameters.OperationFile);
      Console.WriteLine(message);

      message = CommonData.GetMessage("20202201", Parameters.ExecuteFile);
      CommonData.PutInfo("20202201", Parameters.ExecuteFile);
      Console.WriteLine(message);
    }

    static private void DoCancel() {
      Logging.DebugBegan();

      CancelOption cancel = new CancelOption(Parameters.User, Parameters.Protocol);
      cancel.Execute();

      string message = CommonData.GetMessage("20202300", Parameters.User);
      CommonData.PutInfo("20202300", Parameters.User);
      Console.WriteLine(message);
    }

    static private void DoCancelSpecific() {
      Logging.DebugBegan();

      CancelOption cancel = new CancelOption(Parameters.User, Parameters.SendOrReceive, Parameters.Files);
      cancel.ExecuteSpecific();

      //引数をログ出力する下処理
      StringBuilder stringBuilder = new StringBuilder();
      // Builds a comma-joined list of the files, e.g. {"a","b"} gives "a,b," before the trailing
      // comma is trimmed.
      foreach (string file in Parameters.Files) {
        stringBuilder.Append(string.Format("{0},", file));
      }
      // The length test keeps an empty Files array from calling Remove at index -1.
      if (0 < stringBuilder.Length) {
        stringBuilder.Remove(stringBuilder.Length - 1, 1);
      }
    }

    static private void DoSupportZip() {
      Logging.DebugBegan();

      SupportZipOption supportZip = new SupportZipOption(Parameters.SupportFolder);
      supportZip.Execute();

      string message = CommonData.GetMessage("10105006");
      CommonData.PutInfo("10105006", Parameters.SupportFolder);
      Console.WriteLine((message));
    }

    static private void DoExtractOperationLog()
    {
        Logging.DebugBegan();

        var exe = new ExtractLog(Parameters.RelationId, Parameters.OperationFile);
        exe.Execute();

        string message = CommonData.GetMessage("20202200", Parameters.OperationFile);
        CommonData.PutInfo("20202200", Parameters.OperationFile);
        Console.WriteLine(message);
    }
  }
}
