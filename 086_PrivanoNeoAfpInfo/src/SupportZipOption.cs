/*
 * Runs the support data collector GetData into the folder given by -SupportFolder, after the
 * Database base step, and raises an Execution error when it reports failure.
 */
using Privano.Neo.Support;

namespace Privano.Neo.Afp.Info {
  public class SupportZipOption : Database, IDatabase {

    public string OutputDirectory { get; set; }

    /// <summary>
    /// サポートツールを実行する
    /// </summary>
    private void makeToSupportZip() {

      Privano.Neo.Support.GetData gd = new Privano.Neo.Support.GetData() {
        flg = true,
        DelFlg = false
      };
      gd.Execute(OutputDirectory);

      // After Execute, a false flg is taken as failure; flg is set true before the run.
      if (gd.flg == false){
        throw new AfpInfoException(ResultCodes.Execution);
      }
    }

    public override void Execute() {
      base.Execute();

      // リリースファイル出力処理
      makeToSupportZip();
    }

    public SupportZipOption()
      : base() {
      OutputDirectory = string.Empty;
    }

    public SupportZipOption(string supportOutputFolder)
      : this() {
      OutputDirectory = supportOutputFolder;
    }
  }
}
