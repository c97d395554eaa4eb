/*
 * Keeps a DataSet of real-time information about the running applications of a flow and writes it
 * to an XML file in the Neo root's Data\Afp folder. The expected order is: construct (which fixes
 * the path), Create (which deletes any old file and loads the table schema from an embedded
 * resource), Preset (which stores the flow, unit and program path), then SetStarted and SetEnded,
 * which each append one row, and finally Write to save. Rows are filled by column position, so the
 * Columns enum must match the column order of the embedded schema. Failures while adding rows are
 * logged, reported with an error code and rethrown as ApplicationFlowException.
 */
using System;
using System.Data;
using System.IO;
using System.Reflection;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// リアルタイム情報データを扱うクラス
    /// </summary>
    public class RealTimeInformation : IDisposable
    {
        #region DataMember

        /// <summary>
        /// ファイルパス
        /// </summary>
        private string _path;


        /// <summary>
        /// リアルタイム情報データ
        /// </summary>
        private DataSet _ds;

        /// <summary>
        /// リアルタイム情報データのカレント行データ
        /// </summary>
        private DataRow _present;
        /// <summary>
        /// Set only by the four-argument Preset; otherwise rows carry an empty string in this
        /// column.
        /// </summary>
        private string _receiveDataFileName;
        private string _program;

        private Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow _af;
        private Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationUnit _au;
        #endregion


        #region Enum
        /// <summary>
        /// 状態
        /// </summary>
        public enum States
        {
            /// <summary>
            /// The State column stores the names of these members, produced by ToString, not their
            /// numbers.
            /// </summary>
            Executing   = 0,       //実行中
            Ended       = 1,
        }

        /// <summary>
        /// カラム位置
        /// </summary>
        public enum Columns
        {
            /// <summary>
            /// These are positions in Tables[0], and addRow indexes by them, so a schema with a
            /// different column order would put values in the wrong columns.
            /// </summary>
            OutputDateTime = 0,
            Name=1,
            User=2,
            File=3,
            ReceiveDataFileName = 4,
            ApplicationType=5,
            ApplicationName=6,
            ProgramName = 7,
            ProgramDirectoryName = 8,
            InputDataFileName=9,
            OutputDataFileName=10,
            State=11,
            ExitCode=12,
            RelationID=13
        }
        #endregion

        /// <summary>
        /// 新規作成行
        /// </summary>
        /// <param name="name">応用D名社</param>
        /// <param name="user">ユーザー</param>
        /// <param name="file">ファイル</param>
        /// <param name="receive">受信時見なおしファイル名</param>
        /// <param name="aType">応用DタイプID</param>
        /// <param name="aName">応用機能名</param>
        /// <param name="program">プログラム名称</param>
        /// <param name="input">入力ファイル名</param>
        /// <param name="output">出力ファイル名</param>
        /// <param name="state">状態</param>
        /// <param name="rc">リターンコード</param>
        private void addRow(string name,string user,string file,string receive
            , string aType,string aName,string program,string progDir,string input,string output,string state,int rc)
        {
            Logging.DebugBegan();
            try
            {
                // Requires Create to have run first; while _ds is still null this throws, and the
                // error is reported as a memory-cause flow exception.
                _present = _ds.Tables[0].NewRow();
                _present[(int)Columns.OutputDateTime] = DateTime.Now;
                _present[(int)Columns.Name] = name;
                _present[(int)Columns.User] = user;
                _present[(int)Columns.File] = file;
                _present[(int)Columns.ReceiveDataFileName] = receive;
                _present[(int)Columns.ApplicationType] = aType;
                _present[(int)Columns.ApplicationName] = aName;

                _present[(int)Columns.ProgramName] = program;
                _present[(int)Columns.ProgramDirectoryName] = progDir;

                _present[(int)Columns.InputDataFileName] = input;
                _present[(int)Columns.OutputDataFileName] = output;
                _present[(int)Columns.State] = state;
                _present[(int)Columns.ExitCode] = rc;

                // Ties the row to the current log entries through the shared relation ID.
                _present[(int)Columns.RelationID] = StaticData.Log.RelationID;

                _ds.Tables[0].Rows.Add(_present);

                // The State property follows the most recent row: "Executing" after SetStarted and
                // "Ended" after SetEnded.
                _State = state;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                StaticData.PutError("20201584", ex.Message);
                throw new ApplicationFlowException(Causes.Memory, ExceptionTypes.RealTimeInformation, ex);
            }
        }

        public void Preset(Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow af, Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationUnit au, string program)
        {
            Logging.DebugBegan();

            _af = af;
            _au = au;
            _program = program;

        }
        public void Preset(Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow af, Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationUnit au, string program,string receiveDataFileName)
        {
            Logging.DebugBegan();

            // Sets the flow, unit and program first, then the receive file name, which the
            // three-argument overload leaves unchanged.
            Preset(af,au,program);
            _receiveDataFileName = receiveDataFileName;
        }

        /// <summary>
        /// 行にデータを設定
        /// </summary>
        /// <param name="input">入力ファイル名</param>
        /// <param name="output">出力ファイル名</param>
        /// <param name="rc">リターンコード</param>
        public void SetEnded(string input,string output,int rc)
        {
            Logging.DebugBegan();
            try
            {
                string user = string.Empty;
                string file = string.Empty;
                // Without transmission, user and file stay empty; otherwise they come from the
                // third application of the sequence, which must be a Com or the cast throws.
                if (StaticData.ExecutionType !=
                    Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlowExecutionTypes.NoTransmission)
                {
                    Privano.Neo.Afp.DataAccess.ClassesV1.Com ob =
                        (Privano.Neo.Afp.DataAccess.ClassesV1.Com)_af.Sequence.Applications[2];
                    user = ob.User;
                    file = ob.File;
                }


                string program = string.Empty;
                string progDir = string.Empty;
               
                try{

                    
                    // Splits the program path into a name and a folder; any error leaves both
                    // empty instead of failing the row.
                    FileInfo fi = new FileInfo(_program);
                    program = fi.Name;
                    progDir = fi.DirectoryName;

                }catch{}


                // addRow wraps its own errors, so a failure there is reported again here and
                // wrapped a second time.
                addRow(_af.Name, user, file, _receiveDataFileName,_au.ApplicationType, _au.Name, program,progDir,input, output, States.Ended.ToString(), rc);

            }
            catch (Exception ex)
            {
                StaticData.PutError("20201584", ex.Message);
                throw new ApplicationFlowException(Causes.Memory, ExceptionTypes.RealTimeInformation, ex);
            }
        }

        /// <summary>
        /// 最新の行データに状態を「開始」を設定
        /// </summary>
        public void SetStarted(string input,string output)
        {
            Logging.DebugBegan();
            try
            {


                string user = string.Empty;
                string file = string.Empty;
                if (StaticData.ExecutionType !=
                    Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlowExecutionTypes.NoTransmission)
                {
                    Privano.Neo.Afp.DataAccess.ClassesV1.Com ob =
                        (Privano.Neo.Afp.DataAccess.ClassesV1.Com)_af.Sequence.Applications[2];
                    user = ob.User;
                    file = ob.File;
                }


                string program = string.Empty;
                string progDir = string.Empty;

                try
                {
                    FileInfo fi = new FileInfo(_program);
                    program = fi.Name;
                    progDir = fi.DirectoryName;

                }
                catch { }

                // A started row always has exit code 0; the real code is recorded by the later
                // SetEnded row, so one run produces two rows.
                addRow(_af.Name, user, file,_receiveDataFileName, _au.ApplicationType, _au.Name, program, progDir, input, output, States.Executing.ToString(), 0);

            }
            catch (Exception ex)
            {
                StaticData.PutError("20201584", ex.Message);
                throw new ApplicationFlowException(Causes.Memory, ExceptionTypes.RealTimeInformation, ex);
            }
        }


        /// <summary>
        /// Does nothing before Create; the XML is written without its schema, which is the default
        /// mode of WriteXml.
        /// </summary>
        public void Write()
        {
            // 086 NeoAfpInfo の状態出力が読むファイルに、ここまでの行を書きます。
            if (_ds != null) _ds.WriteXml(_path);
        }

        /// <summary>
        /// リアルタイムファイルを新規に作成する。
        /// </summary>
        public void Create()
        {
            Logging.DebugBegan();
            try
            {
                // Disposes any earlier DataSet, so rows that have not yet been saved with Write
                // are lost.
                this.Dispose();

                // Removes the old file so that a new run does not show rows from a previous one.
                if (File.Exists(_path))
                    File.Delete(_path);

                _ds = new DataSet();

                string assemblyName = string.Format("{0}.{1}", Utility.GetResourcesFolder(), Resources.Index.ApplicationsInformationPath);
                using (Stream s = Assembly.GetExecutingAssembly()
                    .GetManifestResourceStream(assemblyName))
                {

                    // Only the schema is loaded here, so the table starts with no rows.
                    _ds.ReadXmlSchema(s);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                StaticData.PutError("20201584", ex.Message);
                throw new ApplicationFlowException(Causes.Memory, ExceptionTypes.RealTimeInformation, ex);
            }
        }

        /// <summary>
        /// リアルタイムファイル応答
        /// </summary>
        public void Dispose()
        {
            // Leaves _ds pointing at the disposed DataSet; Create replaces that reference right
            // after calling this.
            if (_ds != null)
                _ds.Dispose();
        }

        /// <summary>
        /// コンストラクター
        /// </summary>
        public RealTimeInformation()
        {
            _path = string.Format(@"{0}\{1}\{2}\{3}"
                ,Common.GetNeoRoot()
                ,"Data"
                ,"Afp"
                ,Resources.Index.RealTimeInformationPath);

            // Creates the folder that will hold the file, so that Write later has a place to
            // write.
            if (!Directory.Exists(_path))
                Directory.CreateDirectory(Path.GetDirectoryName(_path));

            _ds=null;
            _present=null;
            _receiveDataFileName=string.Empty;
            _program = string.Empty;
            _au = null;
            _af = null;
        }

        /// <summary>
        /// Stays null until the first row is added.
        /// </summary>
        private string _State;
        public string State
        {
            get { return _State; }
        } 
    }
}
