/*
 * Tracks, in static fields, the data file names that an application flow passes between its steps:
 * the flow's own input and output files, and the most recent file produced. Callers first set the
 * flow files. Each step then either reports its input file or asks CreateOutputDataFileName or
 * GetOutputDataFileName to build a timestamped name under the Neo root, and that name becomes the
 * latest file. At the end, CopyAtEnding copies the latest file onto the flow output path.
 * GetInputDataFileName and GetOutputDataFileName both read the same latest-file field, so one
 * step's output is the next step's input.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Data;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// エントリープログラムから指定されたデータファイル管理クラス
    /// 
    /// 名称は、StaticData.Jobから取得可能。
    /// </summary>
    public class DataFiles
    {
        #region DataMember

        /// <summary>
        /// Holds the latest data file of the flow; every setter and name builder below overwrites
        /// it, and both getters return it.
        /// </summary>
        private static string _lastOutputDataFileName;////最後に作成された出力ファイル名

        /// <summary>
        /// The flow input and output paths are set only by SetApplicationFlowDataFiles; while the
        /// output path is empty, CopyAtEnding does nothing.
        /// </summary>
        private static string _flowInputDataFileName;
        private static string _flowOutputDataFileName;

        /// <summary>
        /// Creating the single instance here runs the private constructor once, when the class is
        /// first used, so the three names start as empty strings rather than null.
        /// </summary>
        private static DataFiles _thisInstance = new DataFiles();

        #endregion

        #region Constructor
        private DataFiles()
        {
            _flowInputDataFileName = string.Empty;
            _flowOutputDataFileName = string.Empty;
            _lastOutputDataFileName = string.Empty;

            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");
        }
        #endregion

        #region Interface
        /// <summary>
        /// 入出力データファイル名をセットする。
        /// </summary>
        /// <remarks>
        /// 代理人プログラムで、プレビュー、中継プロトコルフォーマット作成で呼ばれる
        /// </remarks>
        /// <param name="input">入力データファイル名（フルパス）</param>
        /// <param name="output">出力データファイル名（フルパス）</param>
        public static void SetApplicationFlowDataFiles(string input, string output)
        {
            _flowInputDataFileName = input;
            _flowOutputDataFileName = output;

            // The flow's input becomes the latest file, so the first application reads the file
            // handed in by the caller.
            _lastOutputDataFileName = _flowInputDataFileName;

            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");
        }


        /// <summary>
        /// 最新の入力データファイル名をセットする
        /// </summary>
        /// <param name="input"></param>
        public static void SetInputDataFileName(string input)
        {
            _lastOutputDataFileName = input;
            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");
        }
        public static void SetInputDataFileName(DataRowView receive)
        {
            // Uses the row's output file name, and falls back to its data file name when that
            // column is null, DBNull or empty.
            object temp = receive[(int)ReceiveInformation.Index.OutputDataFileName];

            if (temp == null || temp == DBNull.Value ||
                ((string)temp).Equals(string.Empty))
                _lastOutputDataFileName = (string)receive[(int)ReceiveInformation.Index.DataFileName];
            else
                _lastOutputDataFileName = (string)receive[(int)ReceiveInformation.Index.OutputDataFileName];

            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");
        }

        public static string GetInputDataFileName()
        {
            return _lastOutputDataFileName;
        }

        /// <summary>
        /// 最新の出力データファイル名を取得する。
        /// </summary>
        /// <returns>最新出力ファイル名</returns>
        public static string GetOutputDataFileName()
        {
            return _lastOutputDataFileName;
        }


        /// <summary>
        /// 出力ファイル名を作成して、最新ファイル名を更新する。
        /// </summary>
        /// <param name="af">応用D当該実施情報</param>
        /// <param name="index">応用業務開始位置</param>
        /// <returns>作成したデータファイル名</returns>
        public static string CreateOutputDataFileName(ApplicationFlow af, int index)
        {
            return CreateOutputDataFileName(af, index, DateTime.Now);
        }

        /// <summary>
        /// 出力ファイル名を作成して、最新ファイル名を更新する。
        /// </summary>
        /// <param name="af">応用D当該実施情報</param>
        /// <param name="index">応用業務開始位置</param>
        /// <param name="name">日付</param>
        /// <returns>作成したデータファイル名</returns>
        public static string CreateOutputDataFileName(ApplicationFlow af,int index,DateTime name)
        {
            Logging.DebugBegan();
            string sub=string.Empty;

            // Picks the subfolder from the exact runtime type of the application at index, so
            // derived types don't match; an unlisted type leaves sub empty, which gives the root
            // followed by two backslashes and the timestamp.
            if (af.Sequence.Applications[index].GetType() == typeof(Any))
            {
                // Only Any adds a per-run folder: the path becomes root\Data\any\<time to the
                // second>\<time to the millisecond>, with the same DateTime formatted twice.
                sub = string.Format(@"{0}\{1}\{2:yyyyMMddHHmmss}", "Data", "any", name);

            }
            else if (af.Sequence.Applications[index].GetType() == typeof(Jxc))
            {
                sub = string.Format(@"{0}\{1}", "Data", "JX");
            }
            else if (af.Sequence.Applications[index].GetType() == typeof(ClassesV1.Zgn))
            {
                sub = string.Format(@"{0}\{1}\{2}", "Data", "ZGN", "Client");
            }
            else if (af.Sequence.Applications[index].GetType() == typeof(Merge))
            {
                sub = string.Format(@"{0}\{1}", "Data", "Afp");
            }
            else if (af.Sequence.Applications[index].GetType() == typeof(UserProgram))
            {
                sub = string.Format(@"{0}\{1}", "Data", "Afp");
            }

            string root = Common.GetNeoRoot();

            // The file name itself is the timestamp to the millisecond, with no extension, so two
            // calls in the same millisecond for the same folder give the same name.
            _lastOutputDataFileName = String.Format(@"{0}\{1}\{2:yyyyMMddHHmmssfff}", root, sub,name);

            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");

            return _lastOutputDataFileName;
        }

        /// <summary>
        /// 拡張子名を付加する
        /// </summary>
        /// <param name="af"></param>
        /// <param name="index"></param>
        /// <param name="extension"></param>
        /// <returns></returns>
        public static string GetOutputDataFileName(ApplicationFlow af, int index, string extension)
        {
            Logging.DebugBegan();

            // Building the name here already updates the latest file; the code below only adds the
            // extension.
            string temp = CreateOutputDataFileName(af, index);

            // A name equal to the flow output path is returned without an extension.
            if (temp.Equals(_flowOutputDataFileName))
                return temp;

            if (extension.Trim().Length == 0)
                return temp;

            // Adds the dot when it is missing, so "csv" and ".csv" both yield name.csv; a blank
            // extension has already returned the bare name above.
            if (!extension.Substring(0, 1).Equals("."))
                extension = string.Format(".{0}",extension);

            temp = string.Format("{0}{1}", temp, extension);

            _lastOutputDataFileName = temp;
            Logging.Debug("_lastOutputDataFileName was updated <" + _lastOutputDataFileName + ">.");

            return _lastOutputDataFileName;
        }

        /// <summary>
        /// 最終アプリケーションプログラム実行結果データファイルを最新にする。
        /// </summary>
        /// <remarks>
        /// DataFiles.つけることで、最終アプリケーション→転送データファイル初期化→応用Dの順に実行する。
        /// </remarks>
        public static void CopyAtEnding()
        {
            Logging.DebugBegan();
            // Nothing is copied unless both a flow output path and a latest file are known.
            if (_flowOutputDataFileName.Equals(string.Empty))
                return;
            if(_lastOutputDataFileName.Equals(string.Empty))
                return;

            try
            {
                FileInfo output = new FileInfo(_flowOutputDataFileName);
                FileInfo last = new FileInfo(_lastOutputDataFileName);

                if (!last.Exists)//機能中断なら、最後に実行したアプリケーションの結果はできていない。
                    return;

                if (!output.Directory.Exists)
                    output.Directory.Create();

                // Overwrites any existing flow output file; the output folder is created first so
                // the copy doesn't fail on a missing directory.
                last.CopyTo(output.FullName, true);
            }
            catch (Exception ex)
            {
                // Logs both paths before rethrowing, so the failed copy can be traced.
                Logging.Debug(string.Format("In[{0}] Out[{1}]", _lastOutputDataFileName, _flowOutputDataFileName));
                Logging.DebugException(ex);
                throw ex;
            }

           
        }

        #endregion
        private static string getTypeCharacter(Type type)
        {
            Logging.DebugBegan();
            ResourceManager rm = new ResourceManager(string.Format(@"{0}.ApplicationTypes.resx", type.Namespace), Assembly.GetExecutingAssembly());
            return rm.GetString(type.Name);
        }
    }
}
