/*
 * Validates the settings files kept under the Neo root's Settings folder, one product area at a
 * time, and can then run an external program that writes an operation log. Main runs three phases
 * in a fixed order: DoParameters parses the command line, DoCheckSettings dispatches to the
 * DoCheck_ methods, and DoOutputLog starts the log program. A failure in either of the first two
 * phases jumps to FINISH, so the later phases are skipped. Each DoCheck_ method skips its area
 * when no settings file is present, checks the license through DoCheckLicense, and reports
 * problems by setting the shared IsErrorExist flag. DoOutputLog and process_Exited share
 * stateIsRunning, ReturnCode and AfpInfoProc to wait for the child process.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime.Remoting.Messaging;
using System.Security.Cryptography.X509Certificates;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.ChkSettings.Resources;
using static Privano.Neo.Common;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Zgn.Biz;

namespace Privano.Neo.ChkSettings
{
  public class Program
  {
    // Neo終了コード
    public static int ReturnCode = 0;
    /// <summary>
    /// Set to true only in DoOutputLog, just before the child process starts. process_Exited copies
    /// the exit code into ReturnCode only while this is true.
    /// </summary>
    private static bool stateIsRunning = false;
    /// <summary>
    /// Child process started by DoOutputLog. Its exit code is read both in process_Exited and after
    /// the wait loop.
    /// </summary>
    private static Process AfpInfoProc;
    /// <summary>
    /// Main resets this before the checks. Each DoCheck_ method only ever sets it, so in all-mode
    /// an error found in one area stays set while later areas run.
    /// </summary>
    public static bool IsErrorExist = false;

    [STAThread]
    static void Main(string[] args)
    {
      Logging.DebugBegan();     // デバッグログの開始

      string message = string.Empty;
      System.Console.WriteLine(string.Empty);

      // 表示用の関連IDを作成（業務の関連IDではありません）
      // "ChkSettingsException"で例外クラスが使われグローバル変数がクリアされるため
      CommonData.SetRelationId(string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}-{1}", DateTime.Now, "NeoChkSettings"));

      // The start message is printed at most once, for the first argument that contains neither
      // "-HELP" (in any case) nor "-?". With no arguments, or with only help arguments, it is not
      // printed.
      foreach (var arg in args)
      {
        if (arg.ToUpper().IndexOf("-HELP") < 0 && arg.IndexOf("-?") < 0)
        {
          var id = "20203100"; // NeoChkSettings開始
          message = CommonData.GetMessage(id);
          CommonData.PutInfo(id);
          System.Console.WriteLine(message);
          break;
        }
      }

      try
      {
        // パラメータの設定
        DoParameters(args);
      }
      catch (ChkSettingsException cse)
      {
                // A help request reaches here as ResultCodes.Help. Its message is suppressed, but
                // usage is printed for every parameter error, and Help maps to exit code 0.
                if (cse.ResultCode != ResultCodes.Help)
                {
                    System.Console.WriteLine(string.Format("{0}\r\n\r\n", cse.Message));
                }
                Parameters.Help();

        Environment.ExitCode = (int)Utility.ConvertResultToReturn(cse.ResultCode);

        // Jumps past the check and log phases, but FINISH still prints the exit code.
        goto FINISH;
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        var id = "20203120";  // NeoChkSettingsでエラー
        CommonData.PutError(id, new []{ex.Message});

        System.Console.WriteLine(ex.Message);
        // Execution maps to ReturnCodes.Failure, so any unexpected parse error exits with 7.
        Environment.ExitCode = (int)Utility.ConvertResultToReturn(ResultCodes.Execution);

        goto FINISH;
      }
      
      try
      {
        // 検査開始
        IsErrorExist = false;

        DoCheckSettings(Parameters.Mode);

        // Exit code 1 here has the same value as ReturnCodes.Validate.
        if (IsErrorExist == true)
        {
          var id = "20203111";  // NeoChkSettings検査が異常終了しました
          CommonData.PutError(id);
          message = CommonData.GetMessage(id);
          Environment.ExitCode = 1;
        }
        else
        {
          var id = "20203110";  // NeoChkSettings検査が正常終了しました
          CommonData.PutInfo(id);
          message = CommonData.GetMessage(id);
          Environment.ExitCode = 0;
        }

        System.Console.WriteLine(message);
      }
      catch (ChkSettingsException cse)
      {
        // When the exception comes from DoCheckLicense, its error entry (if any) was already
        // written there, so this branch only prints the message and maps the code; for example,
        // LicenseLimitOver exits with 5.
        System.Console.WriteLine(cse.Message);
        Environment.ExitCode = (int)Utility.ConvertResultToReturn(cse.ResultCode);

        goto FINISH;
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        var id = "20203120";  // NeoChkSettingsでエラー
        CommonData.PutError(id, new []{ex.Message});

        System.Console.WriteLine(ex.Message);
        Environment.ExitCode = (int)Utility.ConvertResultToReturn(ResultCodes.Execution);

        goto FINISH;
      }

      // Reached only when both earlier phases completed. A failure here overwrites the 0 or 1 set
      // by the checks; for example, LogOutput turns it into 7.
      try
      {
        //ログの出力
        DoOutputLog();
      }
      catch (ChkSettingsException cse)
      {
        Logging.DebugException(cse);

        var id = "20203120";  // NeoChkSettingsでエラー
        CommonData.PutError(id, new []{cse.Message});

        System.Console.WriteLine(cse.Message);
        Environment.ExitCode = (int)Utility.ConvertResultToReturn(cse.ResultCode);
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        var id = "20203120";  // NeoChkSettingsでエラー
        CommonData.PutError(id, new []{ex.Message});

        System.Console.WriteLine(ex.Message);
        Environment.ExitCode = (int)Utility.ConvertResultToReturn(ResultCodes.Execution);
      }

      // Environment.ExitCode becomes the process exit code when Main returns, so the printed value
      // is the one the caller receives.
      FINISH:
      System.Console.WriteLine(string.Format("\r\n{0}={1}", Index.ShowExitCode, Environment.ExitCode));
    }

    private static void wait()
    {
      System.Console.Read();
    }

    /// <summary>
    /// パラメータの設定
    /// </summary>
    private static void DoParameters(string[] args)
    {
      // Help is tested before Analyze, so a help option stops the run even when the other
      // arguments would not parse. Analyze must run before the two option checks, because they
      // read the values it sets.
      Logging.DebugBegan();

      // パラメータにヘルプの指定があった場合
      if (Parameters.HasHelpOption(args))
      {
        throw new ChkSettingsException(ResultCodes.Help);
      }

      try
      {
        // コマンドラインを解析し、パラメータをセットする
        Parameters.Analyze(args);

        // パラメータのチェックを行う
        Parameters.CheckMainOptions();

        Parameters.CheckSubOptions();
      }
      catch (ChkSettingsException cse)
      {
        throw cse;
      }
      catch (Exception ex)
      {
        throw ex;
      }
    }

    /// <summary>
    /// ﾗｲｾﾝｽ検査
    /// </summary>
    /// <param name="Mode">検査対象</param>
    /// <param name="OutputUnpurchaseError">true:未購入エラーの場合ﾒｯｾｰｼﾞを出力する</param>
    private static void DoCheckLicense(ModeValues Mode, Boolean OutputUnpurchaseError)
    {
      // Translates the check area into the license target number and turns the license result into
      // either success or a ChkSettingsException. Every failure is written to the debug log and
      // then rethrown to the caller.
      Logging.DebugBegan();

      string id = string.Empty;
      string message = string.Empty;
      int targetMode = -1;

      try
      {
        License logic = new License();
        // jxc maps to 2, ems to 3 and zgn to 4. Every other mode, including flow, schedule and
        // filemonitor, maps to 1.
        switch ((int)Mode)
        {
          case (int)ModeValues.jxc: targetMode = 2;break;
          case (int)ModeValues.ems: targetMode = 3;break;
          case (int)ModeValues.zgn: targetMode = 4;break;
          default:          targetMode = 1;break;
        }

        int expirationDate = 0;
        int rtn = logic.GetLicenseInformation((int)targetMode, out expirationDate);
        // The value is padded to eight digits and split as 4/2/2. For example, 12345678 becomes
        // "1234/56/78", and 0 becomes "0000/00/00".
        string expirationDateBeginning = expirationDate.ToString("00000000");
        expirationDateBeginning = expirationDateBeginning.Substring(0, 4)
                                  + "/" + expirationDateBeginning.Substring(4, 2)
                                  + "/" + expirationDateBeginning.Substring(6, 2);
        // Results 0 and 1 pass with only a debug entry. Results 2 and 3 mean the license limit was
        // exceeded, and 5 means the license is unpurchased. Result 4, or any other value, is
        // treated as an incorrect license.
        switch (rtn)
        {
          case 0:
          case 1:
            Logging.Debug(new []{string.Format("ライセンス検査は{0}でした。有効期限は{1}です。", rtn, expirationDateBeginning)});
            break;
          case 2:
          case 3:
            id = "20203050";  // ライセンス制限機能により実行不可
            message = CommonData.GetMessage(id);
            CommonData.PutError(id);
            throw new ChkSettingsException(ResultCodes.LicenseLimitOver, message);
          case 5:
            id = "20203051";  // メッセージ○○がライセンス未購入のため、検査できませんでした。
            string modeName = getModeName(Mode);
            message = CommonData.GetMessage(id, new[] {modeName });

            //ﾗｲｾﾝｽ未購入の場合、処理を行わないのでｴﾗｰにはしない処理方式を取っているが、
            //ｹｰｽ(ｴﾗｰにする)に当てはまる場合はｴﾗｰﾌﾗｸﾞを立てる
            if (OutputUnpurchaseError)
            {
              // Callers pass !IsModeAll, so this error entry is written only when a single area
              // was requested. The exception is thrown in both cases.
              CommonData.PutError(id, new []{modeName});
            }

            throw new ChkSettingsException(ResultCodes.LicenseUnpurchase, message);
          default: 
            id = "20203052";  // ライセンス検査でエラーが発生しました
            message = CommonData.GetMessage(id);
            CommonData.PutError(id);
            throw new ChkSettingsException(ResultCodes.LicenseNotCorrect, message);
        }
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        throw ex;
      }
    }

    /// <summary>
    /// Returns the display name for the mode from the resources. For all and none it returns an
    /// empty string.
    /// </summary>
    static string getModeName(ModeValues Mode)
    {
      string name = string.Empty;

      switch (Mode)
      {
        case ModeValues.jxc: name = Utility.GetIndexValue("ShowNameJxc");break;
        case ModeValues.zgn: name = Utility.GetIndexValue("ShowNameZgn");break;
        case ModeValues.ems: name = Utility.GetIndexValue("ShowNameEms");break;
        case ModeValues.flow: name = Utility.GetIndexValue("ShowNameFlow"); break;
        case ModeValues.schedule: name = Utility.GetIndexValue("ShowNameSchedule"); break;
        case ModeValues.filemonitor: name = Utility.GetIndexValue("ShowNameFileMonitor"); break;
      }

      return name;
    }

    /// <summary>
    /// フォルダ内のファイルの有無を確認
    /// </summary>
    /// <param name="checkFolder">検査対象フォルダ</param>
    /// <param name="searchPattern">ファイルパターン</param>
    /// <returns></returns>
    private static Boolean IsExistFile(string checkFolder, string searchPattern)
    {
      // Returns false when the folder is missing or no file matches. It also returns false when an
      // exception occurs; that exception is written as error 20203070 and is not rethrown, so an
      // I/O failure makes the caller skip its area.
      var rtn = false;

      try
      {
        //ﾌｫﾙﾀﾞ存在
        var di = new System.IO.DirectoryInfo(checkFolder);
        if (di.Exists == false)
        {
          return false;
        }

        //ﾌｧｲﾙ存在
        FileInfo[] files;
        files = di.GetFiles(searchPattern);
        if (files.Length != 0)
        {
          rtn = true;
        }
      }
      catch (Exception ex)
      {
        CommonData.PutError("20203070", new []{ex.Message});
      }

      return rtn;
    }
    
    /// <summary>
    /// JX検査
    /// </summary>
    /// <param name="IsModeAll">一括検査か。true:一括検査</param>
    private static void DoCheck_JX(Boolean IsModeAll)
    {
      var isExecute = false;

      var checkFolder = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Settings", "JX");
      var resultFileExist = IsExistFile(checkFolder, "*.xml");
      // With no XML file, the area is skipped completely: no license check, no start or end
      // message, and no error flag.
      if (resultFileExist == false)
      {
        return;
      }

      // In all-mode, only an unpurchased license is swallowed; isExecute then stays false and the
      // area is skipped. Other license failures propagate and stop the remaining areas. In
      // single-area mode, every failure propagates.
      try
      {
        DoCheckLicense(ModeValues.jxc, !IsModeAll);
        isExecute = true;
      }
      catch (ChkSettingsException ex)
      {
        if (IsModeAll)
        {
          if (ex.ResultCode != ResultCodes.LicenseUnpurchase)
          {
            throw ex;
          }
        }
        else
        {
          throw ex;
        }
      }
      catch (Exception ex)
      {
        throw ex;
      }

      if (isExecute)
      {
        var id = "20203200";  // JXC(Jx)の検査を開始します
        CommonData.PutInfo(id);

        var dsUsers = Privano.Neo.Settings.CreateUserList();
        var dsFiles = Privano.Neo.Settings.CreateFileList();

        var obj = new Privano.Neo.Settings();
        var Errors = new ErrorList();
        // An empty Parameters.User means every user is checked; otherwise only the named user is
        // read.
        if (Parameters.User.Equals(string.Empty))
        {
          obj.ReadAllUser(dsUsers, dsFiles, ref Errors, true, true);
        }
        else
        {
          obj.ReadUser(Parameters.User, dsUsers, dsFiles, ref Errors, true, true);
        }

        // The lists are disposed as soon as reading ends; the results needed afterward are already
        // in Errors.
        dsFiles.Dispose();
        dsUsers.Dispose();

        //エラーが存在するか
        if (0 < Errors.Count)
        {
          IsErrorExist = true;
        }

        // Each error is written with its user name and message, using the two placeholders of
        // message 10000002.
        for (var i = 0; i < Errors.Count; i++)
        {
          // 10000002	{0}フォルダの「{1}」はエラーのため削除しました。（{2}）
          CommonData.PutError("10000002", new []{Errors[i].UserName, Errors[i].ErrorMessage});
        }

        id = "20203201";  // JXC(Jx)の検査を終了します
        CommonData.PutInfo(id);
      }
    }

    /// <summary>
    /// ZGN検査
    /// </summary>
    /// <param name="IsModeAll">一括検査か。true:一括検査</param>
    private static void DoCheck_ZGN(Boolean IsModeAll)
    {
      var isExecute = false;

      var checkFolder = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Settings", "ZGN");
      var resultFileExist = IsExistFile(checkFolder, "*.xml");
      if (resultFileExist == false)
      {
        return;
      }

      try
      {
        DoCheckLicense(ModeValues.zgn, !IsModeAll);
        isExecute = true;
      }
      catch (ChkSettingsException ex)
      {
        if (IsModeAll)
        {
          if (ex.ResultCode != ResultCodes.LicenseUnpurchase)
          {
            throw ex;
          }
        }
        else
        {
          throw ex;
        }
      }
      catch (Exception ex)
      {
        throw ex;
      }

      var resultErrors = new ErrorList();
      if (isExecute)
      {
				var id = "20203202";  // ZGNの検査を開始します
				CommonData.PutInfo(id);

				var checkLogic = new Privano.Neo.Zgn.Biz.TreePane();
				var entity = checkLogic.Edit();
        // The entity's source is cast to XDocument; the user list is read from its Index/User
        // elements.
        var docSource = (System.Xml.Linq.XDocument)entity.GetSource();

        //ユーザー名の指定がある場合は、該当ユーザーだけを検査対象にする
        IEnumerable<System.Xml.Linq.XElement> users = null;
        if (Parameters.User.Equals(string.Empty))
        {
          users = from c in docSource.Element("Index").Elements("User")
                           select c;
        }
        else
        {
          // Uses an exact, case-sensitive match on the Name element.
          users = from c in docSource.Element("Index").Elements("User")
                           where c.Element("Name").Value.Equals(Parameters.User)
                           select c;
        }

        var val = new Privano.Neo.Zgn.Biz.Validation();
        foreach (var user in users)
        {
          //ﾕｰｻﾞｰ単位でﾁｪｯｸを行う
          resultErrors.AddRange(val.CheckZgnFile((string)user.Element("Name").Value, string.Empty, string.Empty, entity));

          //送受信毎にﾁｪｯｸを行う
          foreach (var file in from c in user.Elements("File") select c)
          {
            resultErrors.AddRange(val.CheckZgnFile((string)user.Element("Name").Value,
                                                           (string)file.Element("SendOrReceive").Value,
                                                           (string)file.Element("Name").Value, entity));
          }
        }

        // Only the validation errors are written here. The TreePane errors are added after this
        // loop, so they set the flag but are not written by this method.
        for (var i = 0; i < resultErrors.Count; i++)
        {
          // 10206013	検査エラー({0}\{1})
          CommonData.PutError("10206013", new []{resultErrors[i].UserName, resultErrors[i].ErrorMessage});
        }

        //TreePaneのｴﾗｰを追加
        resultErrors.AddRange(checkLogic.Errors);

        if (resultErrors != null && 0 < resultErrors.Count)
        {
          IsErrorExist = true;
        }

				id = "20203203";  // ZGNの検査を終了します
				CommonData.PutInfo(id);
			}
    }

    /// <summary>
    /// FLOW検査
    /// </summary>
    /// <param name="IsModeAll">一括検査か。true:一括検査</param>
    private static void DoCheck_FLOW(Boolean IsModeAll)
    {
      var isExecute = false;

      // Any XML file in the Afp folder enables the FLOW check; the set of files actually checked
      // is narrowed below.
      var tmp_xmlFolder = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Settings", "Afp");
      var resultFileExist = IsExistFile(tmp_xmlFolder, "*.xml");
      if (resultFileExist == false)
      {
        return;
      }

      try
      {
        DoCheckLicense(ModeValues.flow, !IsModeAll);
        isExecute = true;
      }
      catch (ChkSettingsException ex)
      {
        if (IsModeAll)
        {
          if (ex.ResultCode != ResultCodes.LicenseUnpurchase)
          {
            throw ex;
          }
        }
        else
        {
          throw ex;
        }
      }
      catch (Exception ex)
      {
        throw ex;
      }

      if (isExecute)
      {
        var id = "20203250";  // ＦＬＯＷ定義の検査を開始します
        CommonData.PutInfo(id);

        var errors = new ErrorList();

        var xmlInfo = new DirectoryInfo(tmp_xmlFolder);
        var searchPattern = "*.xml";
        // When a flow name is given, only "<name>.xml" is checked. If that file is absent, nothing
        // is checked and no error is raised.
        if (!Parameters.Flow.Equals(string.Empty))
        {
          searchPattern = string.Format("{0}.xml", Parameters.Flow);
        }
        var xmlFiles = xmlInfo.GetFiles(searchPattern);

        var logic = new ApplicationFlowBiz();
        Privano.Neo.Base.BusinessLogics.BusinessLogic.SetLogging(CommonData.GetLogInstance(), false);

        var afpName = String.Empty;
        
        foreach (var xf in xmlFiles)
        {
          // The flow name passed to the checks is the file name without ".xml".
          afpName = Path.GetFileNameWithoutExtension(xf.Name);

          errors.Clear();
          // The list is replaced for each file. Only the flag records that errors were found; this
          // method does not write them.
          errors = logic.Check(string.Empty, afpName);

          //不正文字の検査
          var chkResult = logic.CheckIllegalCharacters(afpName);
          // A non-null result means illegal characters were found, and it is added as one more
          // error.
          if (chkResult != null)
          {
            errors.Add(chkResult);
          }

          //エラーが存在するか
          if (0 < errors.Count)
          {
            IsErrorExist = true;
          }
        }

        id = "20203251";  // ＦＬＯＷ定義の検査を終了します
        CommonData.PutInfo(id);
      }
    }

    /// <summary>
    /// SCHEDULE検査
    /// </summary>
    /// <param name="IsModeAll">一括検査か。true:一括検査</param>
    private static void DoCheck_SCHEDULE(Boolean IsModeAll)
    {
      var isExecute = false;

      var checkFile = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Settings", "Schedule");
      // Only the file named Setting.xml enables this area.
      var resultFileExist = IsExistFile(checkFile, "Setting.xml");
      if (resultFileExist == false)
      {
        return;
      }

      try
      {
        DoCheckLicense(ModeValues.schedule, !IsModeAll);
        isExecute = true;
      }
      catch (ChkSettingsException ex)
      {
        if (IsModeAll)
        {
          if (ex.ResultCode != ResultCodes.LicenseUnpurchase)
          {
            throw ex;
          }
        }
        else
        {
          throw ex;
        }
      }
      catch (Exception ex)
      {
        throw ex;
      }

      if (isExecute)
      {
        var id = "20203252";  // スケジュール制御の検査を開始します
        CommonData.PutInfo(id);

        var setting = new Privano.Neo.Schedule.Biz.Setting();
        // Gives the library this run's relation ID, so its log entries carry the same ID as this
        // run's own entries.
        setting.SetRelationID(CommonData.RelationId);

        var ds = setting.InitialSetting();
        // The flag is reset before GetSettingList. Either a false return or the flag being set
        // afterward counts as an error.
        setting.IsValidateError = false;
        if(setting.GetSettingList(ds, true, true) == false)
        {
          IsErrorExist = true;
        }
        if (setting.IsValidateError)
        {
          IsErrorExist = true;
        }

        ds.Dispose();
        ds = null;

        id = "20203253";  // スケジュール制御の検査を終了します
        CommonData.PutInfo(id);
      }
    }
    /// <summary>
    /// FILEMONITOR検査
    /// </summary>
    /// <param name="IsModeAll">一括検査か。true:一括検査</param>
    private static void DoCheck_FILEMONITOR(Boolean IsModeAll)
    {
      // Works the same way as DoCheck_SCHEDULE, but uses the FileMonitor folder and the
      // FileMonitor library's Setting class.
      var isExecute = false;

      var checkFile = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Settings", "FileMonitor");
      var resultFileExist = IsExistFile(checkFile, "Setting.xml");
      if (resultFileExist == false)
      {
        return;
      }

      try
      {
        DoCheckLicense(ModeValues.filemonitor, !IsModeAll);
        isExecute = true;
      }
      catch (ChkSettingsException ex)
      {
        if (IsModeAll)
        {
          if (ex.ResultCode != ResultCodes.LicenseUnpurchase)
          {
            throw ex;
          }
        }
        else
        {
          throw ex;
        }
      }
      catch (Exception ex)
      {
        throw ex;
      }

      if (isExecute)
      {
        var id = "20203254";  // フォルダ監視の検査を開始します
        CommonData.PutInfo(id);

        var setting = new Privano.Neo.FileMonitor.Biz.Setting();
        setting.SetRelationID(CommonData.RelationId);

        var ds = setting.InitialSetting();
        // As in the schedule check, the validation flag must be cleared before the read, so that
        // it reflects only this read.
        setting.IsValidateError = false;
        if(setting.GetSettingList(ds, true, true) == false)
        {
          IsErrorExist = true;
        }
        if (setting.IsValidateError)
        {
          IsErrorExist = true;
        }

        ds.Dispose();
        ds = null;

        id = "20203255";  // フォルダ監視の検査を終了します
        CommonData.PutInfo(id);
      }
    }

    /// <summary>
    /// 設定ファイルの検査
    /// </summary>
    /// <param name="Mode">検査対象</param>
    private static void DoCheckSettings(ModeValues Mode)
    {
      Logging.DebugBegan();
            
      try
      {
        // All-mode runs the five areas in a fixed order, and an exception from one area stops the
        // ones after it. ems and none have no branch, so nothing is checked and the method returns
        // normally.
        switch (Mode)
        {
          case ModeValues.all:
            DoCheck_JX(true);
            DoCheck_ZGN(true);
            DoCheck_FLOW(true);
            DoCheck_SCHEDULE(true);
            DoCheck_FILEMONITOR(true);
            break;
          case ModeValues.jxc:
            DoCheck_JX(false);
            break;
          case ModeValues.zgn:
            DoCheck_ZGN(false);
            break;
          case ModeValues.flow:
            DoCheck_FLOW(false);
            break;
          case ModeValues.schedule:
            DoCheck_SCHEDULE(false);
            break;
          case ModeValues.filemonitor:
            DoCheck_FILEMONITOR(false);
            break;
        }
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        throw ex;
      }

      return;
    }

    /// <summary>
    /// ログ出力
    /// </summary>
    private static void DoOutputLog()
    {
      Logging.DebugBegan();

      try
      {
        // Without a log file, no child process is started, and Main keeps the exit code set by the
        // checks.
        if (Parameters.LogFile.Equals(string.Empty))
        {
          return;
        }

        stateIsRunning = true;
        // Setting -1 before the start keeps the wait-loop condition true until process_Exited
        // stores the child's real exit code.
        ReturnCode = -1;

        // NeoAfpInfo起動用パス（区切りは OS のもの：「\」で繋ぐと Mono では起動したプログラムのフォルダが一つ上になる）
        string neoAfpInfoPath = Path.Combine(Common.GetNeoRoot(), Index.NaiAssembly);

        // NeoAfpInfo実行用コマンド出力
        var cmd = string.Format("-Mode operationlog -RelationId \"{0}\" -OperationFile \"{1}\"",
                                            CommonData.RelationId.Replace("\"", "\\\""), Parameters.LogFile.Replace("\"", "\\\""));

        // ProcessStartInfoクラスを作成する
        var startInfo = new ProcessStartInfo(neoAfpInfoPath);
        //ウィンドウを表示せずに起動する
        startInfo.CreateNoWindow = true;
        startInfo.WindowStyle = ProcessWindowStyle.Hidden;
        // Shell execution has to be off for CreateNoWindow to take effect. Before the values are
        // quoted, each double quote in them is escaped with a backslash, so a value containing
        // quotes stays a single argument.
        startInfo.UseShellExecute = false;
        startInfo.Arguments = cmd;

        // NeoAfpInfoを起動する
        AfpInfoProc = Process.Start(startInfo);
        // Without this, the Exited event would never be raised, and process_Exited would never
        // run.
        AfpInfoProc.EnableRaisingEvents = true;

        Logging.Debug(new string[] { ("== NeoAfpInfo has executed 'NeoAfpInfo.exe'. ==") });

        Logging.Debug(new string[] { string.Format("[{0:000000}] {1} {2}", AfpInfoProc.Id, startInfo.FileName, startInfo.Arguments) });
        Logging.Debug(new string[] { string.Empty });

        // After the handler is attached, the loop that follows waits busily. It ends when
        // HasExited turns true or when the handler stores an exit code greater than -1.
        AfpInfoProc.Exited += new EventHandler(process_Exited);

        // NeoAfpInfoの終了を待機する
        do
        {
        } while (AfpInfoProc.HasExited == false && ReturnCode <= -1);
      }
      catch (Exception ex)
      {
        Logging.DebugException(ex);

        throw ex;
      }

      // This check is outside the try, so a non-zero child exit code is not written to the debug
      // log here. Main maps LogOutput to exit code 7.
      if (AfpInfoProc.ExitCode != 0)
      {
        string msg = Index.ErrorLogOutput;
        throw new ChkSettingsException(ResultCodes.LogOutput, msg);
      }
    }

    /// <summary>
    /// Runs when the child process exits. Storing its exit code in ReturnCode lets DoOutputLog's
    /// wait loop end.
    /// </summary>
    protected static void process_Exited(object sender, EventArgs e)
    {
      Logging.DebugBegan();

      if (stateIsRunning)
      {
        ReturnCode = AfpInfoProc.ExitCode;
      }
    }
  }
}
