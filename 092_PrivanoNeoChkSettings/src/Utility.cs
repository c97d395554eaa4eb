/*
 * Defines the process exit codes, the internal result categories, and the check areas. Utility
 * maps a result category to an exit code and provides lookups for resource strings and embedded
 * resource streams.
 */
using System;
using System.Reflection;
using System.Text;
using System.Diagnostics;
using Privano.Neo.ChkSettings.Resources;

namespace Privano.Neo.ChkSettings
{
  //終了コード
  public enum ReturnCodes
  {
    // 正常
    Ok = 0,
    // 精査エラー
    Validate = 1,
    // 対象が無い
    NotExist = 2,
    // パラメータ
    Parameter = 3,
    // ライセンス検査 未購入
    LicenseUnpurchase = 4,
    // ライセンス検査 制限値オーバー
    LicenseLimitOver = 5,
    // ライセンス検査 不一致
    LicenseNotCorrect = 6,
    // 異常
    Failure = 7,
  }

  /// <summary>
  /// Each value describes why the run ended. ConvertResultToReturn folds these values into the
  /// smaller ReturnCodes set.
  /// </summary>
  public enum ResultCodes
  {
    None,
    Help,
    Parameter,
    Option,
    OptionValue,
    Multiple,
    FileSystem,
    Validate,
    NotExist,
    LicenseUnpurchase,
    LicenseLimitOver,
    LicenseNotCorrect,
    Execution,
    LogOutput
  }

  /// <summary>
  /// Parameters.Mode holds one of these values. ems appears only in the license mapping and in
  /// getModeName; DoCheckSettings has no branch for it.
  /// </summary>
  public enum ModeValues
  {
    none,
    all,
    jxc,
    zgn,
    ems,
    flow,
    schedule,
    filemonitor,
  }

  public class Utility
  {
    /// <summary>
    /// 終了コードに変換する
    /// </summary>
    /// <returns>終了コード</returns>
    public static ReturnCodes ConvertResultToReturn(ResultCodes code)
    {
      Logging.DebugBegan();

      // Help maps to Ok, so a help request exits with 0. The four parameter causes all map to 3,
      // and FileSystem, Execution and LogOutput all map to 7. Every member has its own case, so
      // the default applies only to integers cast from outside the enum.
      switch (code)
      {
        // 正常時
        case ResultCodes.None:
          return ReturnCodes.Ok;
        case ResultCodes.Help:
          return ReturnCodes.Ok;

        // パラメータエラー
        case ResultCodes.Parameter:
            return ReturnCodes.Parameter;
        case ResultCodes.Option:
            return ReturnCodes.Parameter;
        case ResultCodes.OptionValue:
            return ReturnCodes.Parameter;
        case ResultCodes.Multiple:
            return ReturnCodes.Parameter;
            
        // 経過結果
        case ResultCodes.FileSystem:
          return ReturnCodes.Failure;
        case ResultCodes.Execution:
          return ReturnCodes.Failure;
        case ResultCodes.LogOutput:
          return ReturnCodes.Failure;
        case ResultCodes.Validate:
          return ReturnCodes.Validate;
        case ResultCodes.NotExist:
          return ReturnCodes.NotExist;

        // ライセンス
        case ResultCodes.LicenseUnpurchase:
          return ReturnCodes.LicenseUnpurchase;
        case ResultCodes.LicenseLimitOver:
          return ReturnCodes.LicenseLimitOver;
        case ResultCodes.LicenseNotCorrect:
          return ReturnCodes.LicenseNotCorrect;

        default:
          return ReturnCodes.Ok;
      }
    }

    /// <summary>
    /// 名前空間名を取得する
    /// </summary>
    /// <returns></returns>
    public static string GetNamespace()
    {
      Logging.DebugBegan();
      // Frame 0 is this method itself, so the result is the namespace that declares Utility.
      return new StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
    }

    /// <summary>
    /// Indexから該当値を取得する
    /// </summary>
    /// <param name="name">プロパティ名</param>
    /// <returns>文字列</returns>
    public static string GetIndexValue(string name)
    {
      Logging.DebugBegan();
      // Uses the current UI culture rather than Index.Culture. An unknown name returns null.
      return Resources.Index.ResourceManager.GetString(name);
    }

    /// <summary>
    /// マニフェスト リソース ストリームを読み取る
    /// </summary>
    /// <param name="name"></param>
    /// <returns></returns>
    public static System.IO.Stream GetStreamOfResources(string name)
    {
      Logging.DebugBegan();

      // アセンブリ内ファイル名取得
      string path = string.Format("{0}.Resources.{1}", GetNamespace(), name);

      // アセンブリ内のファイルを Stream に格納する
      return Assembly.GetExecutingAssembly().GetManifestResourceStream(path);
    }
  }
}
