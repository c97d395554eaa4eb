/*
 * Copies a data file from the Afp data directory under the Neo root to the path given by
 * -StatusFile, overwriting any file already there. The name of the data file comes from the
 * "RealTimeInformationPath" index entry. Execute runs the Database base step first, then the copy.
 * Any failure becomes an Execution AfpInfoException with error 20202150.
 */
using System;
using System.IO;

namespace Privano.Neo.Afp.Info {
  public class StatusOption : Database, IDatabase {
    public string DataDirectory {
      get {
        return string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Data", "Afp");
      }
    }

    public string DataFileName {
      get {
        return Neo.Afp.DataAccess.Utility.GetIndexString("RealTimeInformationPath");
      }
    }

    public string OutputStatusPath { get; set; }

    /// <summary>
    /// 情報を指定ファイルに出力する
    /// </summary>
    private void writeToFile() {
      Logging.DebugBegan();

      string message;
      try{
        FileInfo output = new FileInfo(OutputStatusPath);
        // The target folder is created first, because CopyTo fails when the destination directory
        // is missing.
        if (!output.Directory.Exists) {
		      output.Directory.Create();
        }

        FileInfo status = new FileInfo(DataDirectory + @"\" + DataFileName);
        status.CopyTo(OutputStatusPath, true);

      }catch(Exception exp){
        message = CommonData.GetMessage("20202150", OutputStatusPath, 8.ToString(), exp.Message);
        CommonData.PutError("20202150", OutputStatusPath, 8.ToString(), exp.Message);
        throw new AfpInfoException(ResultCodes.Execution, message);
      }
    }

    public override void Execute() {
      base.Execute();

      // リリースファイル出力処理
      writeToFile();
    }

    public StatusOption()
      : base() {
      OutputStatusPath = string.Empty;

    }

    public StatusOption(string statusFile)
      : this() {
      OutputStatusPath = statusFile;
    }
  }
}
