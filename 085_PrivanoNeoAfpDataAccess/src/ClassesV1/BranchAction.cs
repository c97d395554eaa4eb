/*
 * Describes one external program run on behalf of an ApplicationUnit: its path, its argument list,
 * and a pattern of exit codes that count as success, with the active flag kept in step with that
 * pattern. Execute starts the program without a window and polls it every WATCH_INTERVAL until it
 * exits or an abort is requested. It then reports progress and success through StaticData and
 * stores the start time, end time and exit code. Arguments are edited through a DataTable:
 * GetProgramArgumentsTable builds it from the stored array, and SetProgramArgumentsTable writes
 * the rows back and marks the object dirty on change. CheckValue tests an exit code against a
 * comma-separated pattern.
 */
using System;
using System.IO;
using System.Data;
using System.Diagnostics;
using System.Text;
using System.Xml.Serialization;
using System.Windows.Forms;

using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    public class BranchAction : BindingData, IDisposable
    {
        /// <summary>
        /// Milliseconds per wait in the polling loop of Execute, so an abort request is noticed
        /// within about one second.
        /// </summary>
        public const int WATCH_INTERVAL = 1000;

        protected Process _process;
        protected bool _isActive;
        protected string _programPath;
        protected string[] _programArguments;
        protected DataTable _programArgumentsTable;
        protected string successCodePattern;

        private string _StartDateTime;
        private int _ProgramExitCode;
        private string _EndDateTime;

        [XmlIgnore]
        public int ARGUMENT_MAX_SIZE = 50;//追加引数用へ

        [XmlElement(typeof(string))]
        public string SuccessCodePattern
        {
            get
            {
                return this.successCodePattern;
            }
            // The pattern also decides the active flag: the inactive pattern turns the action off
            // and any other value turns it on. A null value throws on Equals.
            set
            {
                this.successCodePattern = value;
                if (this.successCodePattern.Equals(Index.InactiveSuccessCodePattern))
                {
                    this._isActive = false;
                }
                else
                {
                    this._isActive = true;
                }
            }
        }

        [XmlElement(typeof(Boolean))]
        public bool IsActive
        {
            get { return _isActive; }
            // Switching on replaces an empty or inactive pattern with the default one and keeps a
            // custom pattern. Switching off overwrites the pattern with the inactive marker, so a
            // custom pattern is lost once the action is turned off. Neither setter touches the
            // dirty flag.
            set
            {
                this._isActive = value;
                if (this._isActive)
                {
                    if (string.IsNullOrEmpty(this.successCodePattern)
                        || this.successCodePattern.Equals(Index.InactiveSuccessCodePattern))
                    {
                        this.successCodePattern = Index.DefaultSuccessCodePattern;
                    }
                }
                else
                {
                    this.successCodePattern = Index.InactiveSuccessCodePattern;
                }

            }
        }

        [XmlElement(typeof(string), IsNullable = true)]
        [IsBinding(true)]
        [BindingTarget("txtProgramPath", BindingTypes.Text)]
        public string ProgramPath
        {
            get { return _programPath; }
            set
            {
                try
                {
                    if (isDifference(_programPath, value))
                    {
                        _programPath = value;
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        [XmlElement(typeof(string[]))]
        public string[] ProgramArguments
        {
            // A null array is replaced by an empty one on first read, so callers can iterate
            // without a null check.
            get 
            {
                if (this._programArguments == null)
                {
                    this._programArguments = new string[0];
                }
                return _programArguments; 
            }
            set
            {
                try
                {
                    // isDifference compares arrays by reference, so assigning a new array with the
                    // same contents still counts as a change and marks the object dirty.
                    if (isDifference(_programArguments, value))
                    {
                        _programArguments = value;
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Filled by Execute from StaticData.Log.OperationDatetime rather than read from the clock
        /// at start; it stays empty until Execute gets past the abort check.
        /// </summary>
        public string StartDateTime
        {
            get { return this._StartDateTime; }
        }

        public int ProgramExitCode
        {
            get { return this._ProgramExitCode; }
        }

        public string EndDateTime
        {
            get { return this._EndDateTime; }
        }

        public BranchAction()
        {
            this._programPath = string.Empty;
            this._programArgumentsTable = null;
            this.successCodePattern = Index.DefaultSuccessCodePattern;;
            this._isActive = true;
            this._StartDateTime = string.Empty;
            this._ProgramExitCode = 0;
            this._EndDateTime = string.Empty;
        }
        /// <summary>
        /// Releases the argument table built by GetProgramArgumentsTable, if there is one; a second
        /// call finds the field null and does nothing.
        /// </summary>
        public void Dispose()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------
            if (this._programArgumentsTable != null)
            {
                this._programArgumentsTable.Dispose();
                this._programArgumentsTable = null;
            }
        }
        /// <summary>
        /// Trims the characters in StaticData.WhiteSpaceCollapse from both ends of the path,
        /// writing the field directly so the object is not marked dirty.
        /// </summary>
        public void RepairValues()
        {
            this._programPath = this._programPath.Trim(StaticData.WhiteSpaceCollapse);
        }
        /// <summary>
        /// Wraps each non-empty argument in double quotes followed by a space and skips empty ones,
        /// so padding rows from the table add nothing: {"a b", "", "c"} gives "\"a b\" \"c\" ".
        /// Quotes inside an argument are not escaped.
        /// </summary>
        protected string getArguments()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            StringBuilder retVal = new StringBuilder();

            foreach (string arg in this.ProgramArguments)
            {
                if (arg.Equals(string.Empty) == false)
                {
                    retVal.Append(string.Format("\"{0}\" ", arg));
                }
            }
            return retVal.ToString();
        }
        protected void doEvents()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------
            
            Application.DoEvents();
        }
        public void Execute(ApplicationUnit au)
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            Execute(au, false);
        }
        /// <summary>
        /// If an abort was requested before the start, the method returns at once, posting no
        /// progress messages and leaving the stored times and exit code unchanged.
        /// </summary>
        public void Execute(ApplicationUnit au, bool isSkip)
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            int retVal = 0;
            bool isFailed = false;

            try
            {
                if (StaticData.RequestedAbort)
                {
                    return;
                }

                ProcessStartInfo info = new ProcessStartInfo(this._programPath, this.getArguments());
                info.CreateNoWindow = true;
                info.WindowStyle = ProcessWindowStyle.Hidden;
                // UseShellExecute set to false starts the file directly rather than through the
                // shell, and is what lets CreateNoWindow take effect.
                info.UseShellExecute = false;
                // 子の窓が見えないので進捗を表示しておく
                StaticData.PutProgress(ProgressMessageIds.ProgramExecuting, new string[] { this._programPath });

                // 子プロセスの開始日時格納
                this._StartDateTime = Common.FormatDateTime(Common.StatementsType.YMDHmsSSSDIGIT, StaticData.Log.OperationDatetime);
                
                Process p = Process.Start(info);

                // Each pass checks the abort flag first, then whether the program has exited.
                // Otherwise it waits up to WATCH_INTERVAL and pumps window messages so the
                // interface stays responsive. After a kill, the loop ends and the killed process's
                // exit code is read.
                while (true)
                {
                    if (StaticData.RequestedAbort)
                    {
                        p.Kill();
                        p.WaitForExit();
                        break;
                    }

                    if (p.HasExited)
                    {
                        break;
                    }
                    
                    p.WaitForExit(WATCH_INTERVAL);

                    doEvents();
                }
                // Any failure to start, kill or read the code is put in the operation log (20201851)
                // and no success is reported; the run keeps exit code 0, as a user program does.
                retVal = p.ExitCode;
            }
            catch (Exception ex)
            {
                //------------------------------
                Logging.DebugException(ex);
                //------------------------------
                isFailed = true;
                StaticData.PutError("20201851", StaticData.ApplicationFlowName, au.Name, this._programPath, string.Empty, string.Empty, ex.Message);
            }
            // The executed message is posted even after a failure, and then carries code 0; only
            // the success message depends on isFailed.
            StaticData.PutProgress(ProgressMessageIds.ProgramExecuted, new string[] { this._programPath, retVal.ToString() });
            if (!isFailed) StaticData.PutSuccessOfChild("20201048", new string[] { au.Name, this._programPath, retVal.ToString() });

            // 子プロセスの終了日時、終了コード格納
            this._ProgramExitCode = retVal;
            // The end time comes from StaticData.Log.ExecuteDateTime. It and the exit code are
            // stored on every run past the abort check, failures included.
            this._EndDateTime = Common.FormatDateTime(Common.StatementsType.YMDHmsSSSDIGIT, StaticData.Log.ExecuteDateTime);
        }
        /// <summary>
        /// Kills the process returned by StaticData.GetProcess(), not the one started in Execute;
        /// any failure, including when there is no process to kill, is rethrown.
        /// </summary>
        public void Abort()
        {
            try
            {
                StaticData.GetProcess().Kill();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Discards any previous table and builds a new one from the schema resource
        /// "ArgumentsTableXsdPath"; if that schema cannot be read, the field is cleared and null is
        /// returned. Each stored argument becomes one row with Order set to its index, then empty
        /// rows pad the table to ARGUMENT_MAX_SIZE. For example, 3 arguments give rows 0 to 2
        /// filled and rows 3 to 49 blank, 50 rows in all. If there are more arguments than the
        /// limit, all are kept and no padding is added.
        /// </summary>
        public DataTable GetProgramArgumentsTable(string name)
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            if (this._programArgumentsTable != null)
            {
                this._programArgumentsTable.Clear();
                this._programArgumentsTable.Dispose();
                this._programArgumentsTable = null;
            }
            this._programArgumentsTable = new DataTable();

            try
            {
                using (Stream stream = Utility.GetResourceStream("ArgumentsTableXsdPath"))
                {
                    this._programArgumentsTable.ReadXmlSchema(stream);
                }
            }
            catch (Exception ex)
            {
                //------------------------------
                Logging.DebugException(ex);
                //------------------------------
                this._programArgumentsTable.Dispose();
                this._programArgumentsTable = null;
                return this._programArgumentsTable;
            }

            this._programArgumentsTable.Rows.Clear();
            int rowCount = 0;
            DataRow row = null;

            for (int i = 0; (this._programArguments != null) && (i < this._programArguments.Length); i++)
            {
                row = this._programArgumentsTable.NewRow();

                row["Order"] = i;
                row["IsInput"] = false;
                row["IsOutput"] = false;
                row["Argument"] = this._programArguments[i];
                this._programArgumentsTable.Rows.Add(row);

                rowCount++;
            }

            for (int i = rowCount; i < this.ARGUMENT_MAX_SIZE; i++)
            {
                row = this._programArgumentsTable.NewRow();

                row["Order"] = i;
                row["IsInput"] = false;
                row["IsOutput"] = false;
                row["Argument"] = string.Empty;
                this._programArgumentsTable.Rows.Add(row);
            }

            // The caller's name becomes the table name.
            this._programArgumentsTable.TableName = name;

            return this._programArgumentsTable;
        }

        /// <summary>
        /// Copies every row in row order, blank rows included as empty strings, so the stored array
        /// ends up as long as the table. With the padded 50-row table, 3 arguments become 50
        /// entries, and getArguments later skips the blanks. Does nothing if no table has been
        /// built.
        /// </summary>
        public void SetProgramArgumentsTable()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            if (this._programArgumentsTable == null)
            {
                return;
            }

            // Rows are read into a buffer of ARGUMENT_MAX_SIZE entries, so a table with more rows
            // than that throws an IndexOutOfRangeException.
            string[] newArguments = new string[this.ARGUMENT_MAX_SIZE];
            string argument = string.Empty;
            int rowCount = 0;

            foreach (DataRow row in this._programArgumentsTable.Rows)
            {
                argument = row["Argument"].ToString();
                if (string.IsNullOrEmpty(argument))
                {
                    newArguments[rowCount] = "";
                }
                else
                {
                    newArguments[rowCount] = argument;
                }
                rowCount++;
            }

            // A length change replaces the array with a new one of null entries and marks the
            // object dirty through the IsDirty property, which raises IsDirtyChanged; the loop
            // below then fills every slot.
            if (this.ProgramArguments.Length != rowCount)
            {
                this._programArguments = new string[rowCount];
                this.IsDirty = true;
            }

            for (int i = 0; i < rowCount; i++)
            {
                // Null entries become empty strings before the comparison, so a null slot and a
                // blank row count as equal and only real differences set the flag.
                if (string.IsNullOrEmpty(this._programArguments[i]))
                {
                    this._programArguments[i] = string.Empty;
                }

                if (this._programArguments[i] != newArguments[i])
                {
                    this._programArguments[i] = newArguments[i];
                    this.IsDirty = true;
                }
            }
        }
        /// <summary>
        /// Unlike SetProgramArgumentsTable, keeps only rows with a non-empty Argument, taken in
        /// Order column order, so blanks close up: rows "a", "", "b" give {"a", "b"}. The dirty
        /// flag is set when the count or any entry changes.
        /// </summary>
        public void SetProgramArgumentsTable_old()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            if (this._programArgumentsTable == null)
            {
                return;
            }

            string[] newArguments = new string[this.ARGUMENT_MAX_SIZE];
            string argument = string.Empty;
            int rowCount = 0;

            foreach (DataRow row in this._programArgumentsTable.Select("Argument is not null and len(Argument) > 0", "Order"))
            {
                argument = row["Argument"] as string;
                if (argument != null)
                {
                    newArguments[rowCount++] = argument;
                }
            }
            
            if (this._programArguments == null)
            {
                this._programArguments = new string[0];
            }

            if (rowCount != this._programArguments.Length)
            {
                this.IsDirty = true;
                this._programArguments = new string[rowCount];
                for (int i = 0; i < rowCount; i++)
                {
                    this._programArguments[i] = newArguments[i];
                }
            }
            else
            {
                for (int i = 0; i < rowCount; i++)
                {
                    if (this._programArguments[i].Equals(newArguments[i]) == false)
                    {
                        this.IsDirty = true;
                        this._programArguments[i] = newArguments[i];
                    }
                }
            }
        }

        /// <summary>
        /// Splits the pattern at commas, dropping empty pieces, and checks scopes left to right
        /// until one matches or one cannot be parsed. "*" matches any value, "a-b" is an inclusive
        /// range in either order ("8-4" acts as 4 to 8), and a single number matches only itself.
        /// For "0,4-8", a value of 5 misses "0", matches "4-8" and gives ValueIsWithinScope, while
        /// 9 gives ValueIsWithoutScope. An empty pattern, or one made only of commas, gives
        /// PatternIsEmpty.
        /// </summary>
        public Results CheckValue(int value, string pattern)
        {
            Results retVal = Results.PatternIsEmpty;

                if (string.IsNullOrEmpty(pattern) == false)
                {
                    int from = 0;
                    int to = 0;
                    string[] valueScopes = pattern.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);

                    if (valueScopes.Length > 0)
                    {
                        foreach (string scope in valueScopes)
                        {
                            retVal = Results.PatternIsFault;
                            if (scope.Equals("*"))
                            {
                                retVal = Results.ValueIsWithinScope;
                                break;
                            }
                            else
                            {
                                if (scope.Contains("-"))
                                {
                                    // A leading minus leaves an empty first piece that fails to
                                    // parse, so a scope such as "-1" yields PatternIsFault; pieces
                                    // after a second hyphen are ignored.
                                    string[] range = scope.Split(new char[] { '-' });
                                    if (int.TryParse(range[0], out from) == false)
                                    {
                                        break;
                                    }
                                    if (int.TryParse(range[1], out to) == false)
                                    {
                                        break;
                                    }
                                }
                                else
                                {
                                    if (int.TryParse(scope, out to) == false)
                                    {
                                        break;
                                    }
                                    from = to;
                                }

                                retVal = Results.ValueIsWithoutScope;
                                if (from <= to)
                                {
                                    if ((from <= value) && (value <= to))
                                    {
                                        retVal = Results.ValueIsWithinScope;
                                        break;
                                    }
                                }
                                else
                                {
                                    if ((to <= value) && (value <= from))
                                    {
                                        retVal = Results.ValueIsWithinScope;
                                        break;
                                    }
                                }
                            }
                        }
                    }
                }
            return retVal;
        }
        /// <summary>
        /// A value that is not an integer yields ValueIsFault without looking at the pattern.
        /// </summary>
        public Results CheckValue(string value, string pattern)
        {
            Results retVal = Results.ValueIsWithinScope;
            int intValue = 0;

            if (int.TryParse(value, out intValue))
            {
                retVal = this.CheckValue(intValue, pattern);
            }
            else
            {
                retVal = Results.ValueIsFault;
            }

            return retVal;
        }
        /// <summary>
        /// This overload and the next one test against the action's own SuccessCodePattern.
        /// </summary>
        public Results CheckValue(int value)
        {
            return this.CheckValue(value, this.successCodePattern);
        }
        public Results CheckValue(string value)
        {
            return this.CheckValue(value, this.successCodePattern);
        }
    }
}
