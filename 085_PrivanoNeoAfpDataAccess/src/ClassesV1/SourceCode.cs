/*
 * Defines the XML-persisted model of an application flow and one of its unit types, and runs them.
 * A flow is read from an XML settings file or cloned through an XmlSerializer round trip. Each
 * unit then gets its Parent and Position wired and its fixed and repaired values applied. Running
 * a flow resets its status, registers the flow's data files, raises a started event and hands
 * control to its sequence. It then copies the sequence's return code and status back and raises an
 * ended event. The Any unit starts an external transfer through a launcher and watches for an
 * abort request on a pool thread. It checks the input and output files before and after the run,
 * runs fault or skip branch programs, appends a result record, and then runs its child units. Any
 * reads Parent.Parent.Name and Position, so both must be set before Execute is called.
 */
using System;
using System.Data;
using System.IO;
using System.Threading;
using System.Xml.Serialization;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;
using Privano.Neo.Afp.DataAccess.Resources;

/* AfpDLL : src/Any.cs */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// A unit that runs one transfer through a launcher. XmlInclude lets the serializer write and
    /// read the BranchAction and AnyChild element types this class holds.
    /// </summary>
    [XmlInclude(typeof(BranchAction))]
    [XmlInclude(typeof(AnyChild))]
    public class Any : ApplicationUnit
    {
        #region ≪フィールド≫

        /// <summary>
        /// Created fresh on each run that passes the pre-checks. The watcher thread reads it to
        /// call Abort.
        /// </summary>
        AnyConnector.Launcher _any;
        /// <summary>
        /// Shared between Execute and the watcher thread. Execute sets it true just before queuing
        /// the watcher and false once ExeStart returns, which lets the watcher loop exit.
        /// </summary>
        bool _isExecuting;
        /// <summary>
        /// Input data path, taken from DataFiles at the start of each Execute.
        /// </summary>
        string _in;
        /// <summary>
        /// Output data path, created per run from the flow, Position and the current time.
        /// </summary>
        string _out;
        /// <summary>
        /// Skip file path: the output path with ".skp" appended, e.g. out.dat gives out.dat.skp.
        /// </summary>
        string _skp;
        protected string _settingPath;
        protected string _parameters;
        /// <summary>
        /// These two flags decide in hasErrorAfterExecution which mixes of empty and non-empty
        /// output and skip files still count as success.
        /// </summary>
        protected bool _isProcessContinuedWhenNoDataTransferred;
        protected bool _isProcessContinuedWhenAnyDataTransferred;

        #endregion
        #region ≪プロパティ≫

        /// <summary>
        /// Child units run in array order after this unit, and only when it ended normally with
        /// return code 0.
        /// </summary>
        [XmlElement(Type = typeof(AnyChild))]
        public AnyChild[] ChildAny { get; set; }

        /// <summary>
        /// Like the other bound properties, the setter assigns only when isDifference reports a
        /// change. The BindingTarget attribute ties it to a named UI control.
        /// </summary>
        [XmlElement(Type = typeof(string), IsNullable = true)]
        [IsBinding(true)]
        [BindingTarget("txtSettingPath", Attributes.BindingTypes.Text)]
        public string SettingPath
        {
            get { return _settingPath; }
            set
            {
                try
                {
                    if (isDifference(_settingPath, value)) _settingPath = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// Passed as is to the launcher's ExeStart call.
        /// </summary>
        [XmlElement(Type = typeof(string), IsNullable = true)]
        [IsBinding(true)]
        [BindingTarget("txtParameters", Attributes.BindingTypes.Text)]
        public string Parameters
        {
            get { return _parameters; }
            set
            {
                try
                {
                    if (isDifference(_parameters, value)) _parameters = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// When true, a run whose output file is empty or missing is not treated as an error. See
        /// hasErrorAfterExecution for the exact cases.
        /// </summary>
        [XmlElement(Type = typeof(bool))]
        [IsBinding(true)]
        [BindingTarget("chkIsProcessContinuedWhenNoDataTransferred", Attributes.BindingTypes.Checked)]
        public bool IsProcessContinuedWhenNoDataTransferred
        {
            get { return _isProcessContinuedWhenNoDataTransferred; }
            set
            {
                try
                {
                    if (isDifference(_isProcessContinuedWhenNoDataTransferred, value)) _isProcessContinuedWhenNoDataTransferred = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// When true, a run that produced both output data and skipped data is not treated as an
        /// error. An only-skipped run also passes.
        /// </summary>
        [XmlElement(Type = typeof(bool))]
        [IsBinding(true)]
        [BindingTarget("chkIsProcessContinuedWhenAnyDataTransferred", Attributes.BindingTypes.Checked)]
        public bool IsProcessContinuedWhenAnyDataTransferred
        {
            get { return _isProcessContinuedWhenAnyDataTransferred; }
            set
            {
                try
                {
                    if (isDifference(_isProcessContinuedWhenAnyDataTransferred, value)) _isProcessContinuedWhenAnyDataTransferred = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// The branch program that Execute runs after a failed post-run check, provided its
        /// ProgramPath is not empty.
        /// </summary>
        [XmlElement(Type = typeof(BranchAction))]
        public BranchAction FaultAction { get; set; }

        /// <summary>
        /// The branch program that Execute runs when the skip file has content and this action is
        /// active.
        /// </summary>
        [XmlElement(Type = typeof(BranchAction))]
        public BranchAction SkipAction { get; set; }

        /// <summary>
        /// Not serialized itself: it forwards to FaultAction, which is persisted as its own
        /// element. SetFixedValues forces FaultAction active again after loading.
        /// </summary>
        [XmlIgnore]
        [IsBinding(true)]
        [BindingTarget("chkIsFaultActionActive", Attributes.BindingTypes.Checked)]
        public bool IsFaultActionActive
        {
            get { return FaultAction.IsActive; }
            set
            {
                try
                {
                    if (isDifference(FaultAction.IsActive, value)) FaultAction.IsActive = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        [XmlIgnore]
        [IsBinding(true)]
        [BindingTarget("txtFaultProgramPath", Attributes.BindingTypes.Text)]
        public string FaultActionProgramPath
        {
            get { return FaultAction.ProgramPath; }
            set
            {
                try
                {
                    if (isDifference(FaultAction.ProgramPath, value)) FaultAction.ProgramPath = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// Read-only in effect, because the protected setter discards its value. The arguments live
        /// on FaultAction.
        /// </summary>
        [XmlIgnore]
        public string[] FaultActionProgramArguments
        {
            get { return FaultAction.ProgramArguments; }
            protected set { }
        }

        /// <summary>
        /// Forwards to SkipAction.IsActive. The constructor leaves it false, and Execute runs the
        /// skip program only when it is true.
        /// </summary>
        [XmlIgnore]
        [IsBinding(true)]
        [BindingTarget("chkIsSkipActionActive", Attributes.BindingTypes.Checked)]
        public bool IsSkipActionActive
        {
            get { return SkipAction.IsActive; }
            set
            {
                try
                {
                    if (isDifference(SkipAction.IsActive, value)) SkipAction.IsActive = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        [XmlIgnore]
        [IsBinding(true)]
        [BindingTarget("txtSkipProgramPath", Attributes.BindingTypes.Text)]
        public string SkipActionProgramPath
        {
            get { return SkipAction.ProgramPath; }
            set
            {
                try
                {
                    if (isDifference(SkipAction.ProgramPath, value)) SkipAction.ProgramPath = value;
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// Read-only in effect, because the protected setter discards its value.
        /// </summary>
        [XmlIgnore]
        public string[] SkipActionProgramArguments
        {
            get { return SkipAction.ProgramArguments; }
            protected set { }
        }

        #endregion
        #region ≪プライベート メソッド≫

        /// <summary>
        /// Checks four conditions in order and stops at the first failure, recording one error for
        /// it. The settings path must be non-empty, the settings file must exist, the input path
        /// must be non-empty, and the input file must exist. Settings failures pass seven arguments
        /// padded with empty strings, while input failures pass four. It needs _settingPath and _in
        /// to be non-null: the constructor sets the first to empty and Execute sets the second just
        /// before calling this.
        /// </summary>
        bool hasErrorBeforeExecution()
        {
            Logging.DebugBegan();
            bool hasError = false;
            if (_settingPath.Equals(string.Empty))
            {
                StaticData.PutError(
                    "20201700",
                    new string[] { Parent.Parent.Name, Name, _settingPath, string.Empty, string.Empty, string.Empty, string.Empty }
                );
                hasError = true;
            }
            else if (!File.Exists(_settingPath))
            {
                StaticData.PutError(
                    "20201700",
                    new string[] { Parent.Parent.Name, Name, _settingPath, string.Empty, string.Empty, string.Empty, string.Empty }
                );
                hasError = true;
            }
            else if (_in.Equals(string.Empty))
            {
                StaticData.PutError(
                    "20201601",
                    new string[] { Parent.Parent.Name, ApplicationType, Name, _in }
                    );
                hasError = true;
            }
            else if (!File.Exists(_in))
            {
                StaticData.PutError(
                    "20201601",
                    new string[] { Parent.Parent.Name, ApplicationType, Name, _in }
                    );
                hasError = true;
            }

            return hasError;
        }

        /// <summary>
        /// Bit flags, so OR-ing the two file findings gives Both, since 1 | 2 = 3.
        /// </summary>
        protected enum ResultOfTransfering : int
        {
            None = 0,
            Transferred = 1,
            Skipped = 2,
            Both = 3,
        }

        /// <summary>
        /// A launcher return code of 1 or 2 is an error outright. Any other code is judged by which
        /// of the output and skip files exist with a length above zero.
        /// </summary>
        bool hasErrorAfterExecution()
        {
            Logging.DebugBegan();
            bool hasError = false;
            if (ReturnCode == 1 || ReturnCode == 2)
            {
                StaticData.PutError(
                    "20201700",
                    new string[] { Parent.Parent.Name, Name, SettingPath, _in, _out, _skp, ReturnCode.ToString() }
                );
                hasError = true;
            }
            else
            {
                // FileInfo does not need the file to exist. A missing file just reports Exists as
                // false.
                var oFileInfo = new FileInfo(_out);
                var sFileInfo = new FileInfo(_skp);

                var result = ResultOfTransfering.None;
                if (oFileInfo.Exists && 0 < oFileInfo.Length)
                    result |= ResultOfTransfering.Transferred;
                if (sFileInfo.Exists && 0 < sFileInfo.Length)
                    result |= ResultOfTransfering.Skipped;

                // Transferred alone is always a success. Both passes only with the any-data flag.
                // Skipped alone passes with either flag. None passes only with the no-data flag.
                // For example, a zero-length output file, a 120-byte skip file and only the
                // no-data flag set gives Skipped, which passes.
                if (result != ResultOfTransfering.Transferred)
                {
                    if (!(result == ResultOfTransfering.Both && _isProcessContinuedWhenAnyDataTransferred) &&
                        !(result == ResultOfTransfering.Skipped && (_isProcessContinuedWhenNoDataTransferred || _isProcessContinuedWhenAnyDataTransferred)) &&
                        !(result == ResultOfTransfering.None && _isProcessContinuedWhenNoDataTransferred))
                    {
                        StaticData.PutError(
                            "20201700",
                            new string[] { Parent.Parent.Name, Name, SettingPath, _in, _out, _skp, ReturnCode.ToString() }
                        );
                        hasError = true;
                    }
                }
            }

            return hasError;
        }

        /// <summary>
        /// Runs on a thread-pool thread for the whole transfer, polling every WATCH_INTERVAL. It
        /// exits quietly once _isExecuting is false, or calls Abort on the launcher once when an
        /// abort is requested. Exceptions are only logged, because an unhandled exception on a pool
        /// thread would end the process.
        /// </summary>
        void abortAnyTran(object state)
        {
            Logging.DebugBegan();
            try
            {
                while (true)
                {
                    if (!_isExecuting) break;
                    if (StaticData.RequestedAbort)
                    {
                        _any.Abort();
                        break;
                    }
                    Logging.Debug("Watching AnyConnectorExecution...");
                    Thread.Sleep(WATCH_INTERVAL);
                }
                Logging.Debug("...done");
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }
        #endregion

        /// <summary>
        /// Defaults: empty settings path and parameters, both continue flags off, the fault action
        /// on and the skip action off. Both branch actions are created here so the forwarding
        /// properties have objects to read.
        /// </summary>
        public Any() : base(typeof(Any))
        {
            _any = null;
            _isExecuting = false;
            _name = string.Empty;
            _settingPath = string.Empty;
            _parameters = string.Empty;
            IsProcessContinuedWhenNoDataTransferred = false;
            IsProcessContinuedWhenAnyDataTransferred = false;
            FaultAction = new BranchAction();
            FaultAction.IsActive = true;
            SkipAction = new BranchAction();
            SkipAction.IsActive = false;
        }

        /// <summary>
        /// Called after the flow is read from XML. It overrides any stored setting so the fault
        /// action is always active, and it stamps the unit type.
        /// </summary>
        public override void SetFixedValues()
        {
            base.SetFixedValues();
            FaultAction.IsActive = true;
            ApplicationType = ApplicationTypes.Any;
        }

        /// <summary>
        /// Trims the characters in StaticData.WhiteSpaceCollapse from both ends of the settings
        /// path, then repairs both branch actions.
        /// </summary>
        public override void RepairValues()
        {
            base.RepairValues();
            _settingPath = _settingPath.Trim(StaticData.WhiteSpaceCollapse);
            FaultAction.RepairValues();
            SkipAction.RepairValues();
        }

        /// <summary>
        /// If the pre-checks fail, it records a result without a start time and marks the unit
        /// failed. Otherwise it launches the transfer with an abort watcher, runs the post-checks
        /// and branch actions unless aborted, and reports progress and real-time status. A second
        /// result record is written only on the launched path. Child units follow, under the
        /// condition noted below.
        /// </summary>
        public override void Execute()
        {
            base.Execute();
            Logging.DebugBegan();
            string sDateTime = string.Empty;
            //----------
            _in = DataFiles.GetInputDataFileName();
            //-----
            doEvents();
            //-----
            bool hasError = hasErrorBeforeExecution();
            // Failure path: _out is not assigned on this path, so the result shows whatever value
            // the field already holds. No timing fields are set.
            if (hasError)
            {
                using (RecentResult rResult = new RecentResult())
                {
                    var a = new ResultAny();
                    a.Flow = Parent.Parent.Name;
                    a.InputDataFileName = _in;
                    // Position is the unit's index in the sequence's array, so only the unit in
                    // slot 1 is recorded as FirstApplication.
                    a.Index = (Position == 1) ? Result.IndexType.FirstApplication : Result.IndexType.NotFirstApplication;
                    a.Name = Name;
                    a.SettingPath = _settingPath;
                    a.Parameters = Parameters;
                    a.IsProcessContinuedWhenNoDataTransferrd = IsProcessContinuedWhenNoDataTransferred;
                    a.IsProcessContinuedWhenAnyDataTransferrd = IsProcessContinuedWhenAnyDataTransferred;
                    a.ExitCode = ReturnCode;
                    a.OutputDataFileName = _out;

                    var fa = new ResultAnyFault();
                    fa.SuccessCodePattern = FaultAction.SuccessCodePattern;
                    fa.ProgramPath = FaultAction.ProgramPath;
                    fa.ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments);
                    fa.ProgramExitCode = FaultAction.ProgramExitCode;

                    var sa = new ResultAnySkip();
                    sa.SuccessCodePattern = SkipAction.SuccessCodePattern;
                    sa.ProgramPath = SkipAction.ProgramPath;
                    sa.ProgramArguments = ResultExecution.GetProgramArguments(SkipAction.ProgramArguments);
                    sa.ProgramExitCode = SkipAction.ProgramExitCode;

                    a.ChildAnyNumber = 1;
                    fa.ChildAnyNumber = 1;
                    sa.ChildAnyNumber = 1;

                    rResult.ResultAppendAny(a, fa, sa);
                }
                // Setting this to false also keeps the child units below from running.
                EndedNormally = false;
            }
            else
            {
                doEvents();
                //-----
                DateTime sysDateTime = DateTime.Now;
                // The timestamp taken here is used for the output name and is also passed, as 17
                // digits, to ExeStart. Both therefore refer to the same moment.
                _out = DataFiles.CreateOutputDataFileName(Parent.Parent, Position, sysDateTime);
                _skp = string.Format("{0}.skp", _out);

                Logging.Debug(string.Format("{0} {1} {2} {3} {4}",
                    "AnyTran.exe", Parameters, SettingPath, _in, _out, _skp));
                _any = new AnyConnector.Launcher();
                _any.NeoLog = StaticData.Log;
                // True only when the starter name is exactly "Gui", compared case-sensitively.
                _any.StartOnGui = StaticData.Starter.Equals("Gui");
                //-----
                _isExecuting = true;
                // _isExecuting is set before the watcher is queued, so the watcher's first check
                // does not exit at once.
                ThreadPool.QueueUserWorkItem(new WaitCallback(abortAnyTran));
                //-----
                StaticData.PutProgress(
                    ProgressMessageIds.Transfering,
                    new string[] { Parent.Parent.Name, Name, _settingPath, _in, _out, _skp }
                );
                //-----
                sDateTime = Common.FormatDateTime(Common.StatementsType.ResultFormat, StaticData.Log.OperationDatetime);
                //-----
                StaticData.GetRealTimeInformation().Preset(Parent.Parent, this,
                    string.Format("{0}\\{1}", Common.GetNeoRoot(), Index.AnyTranAssembly));
                // Real-time status is preset, marked as started and written before the launch. It
                // is marked as ended and written again after the launch, whether or not an abort
                // happened.
                StaticData.GetRealTimeInformation().SetStarted(_in, _out);
                StaticData.GetRealTimeInformation().Write();
                //-----
                _any.ExeStart(_in, _out, SettingPath, Parameters, sysDateTime.ToString("yyyyMMddHHmmssfff"));
                ReturnCode = _any.ReturnCode;
                // Clearing the flag lets the watcher leave its loop at its next poll.
                _isExecuting = false;
                doEvents();
                //-----
                if (!StaticData.RequestedAbort)
                {
                    if (hasErrorAfterExecution())
                    {
                        // A failed check always marks the unit as not ended normally. The fault
                        // program runs only if a path is set.
                        if (!FaultAction.ProgramPath.Equals(string.Empty))
                        {
                            FaultAction.Execute(this);
                        }
                        EndedNormally = false;
                    }

                    // Checked again because the fault program may have run for a while, and an
                    // abort may have been requested meanwhile.
                    if (!StaticData.RequestedAbort)
                    {
                        try
                        {
                            var sFileInfo = new FileInfo(_skp);
                            // The skip program runs only for a skip file with content. Any
                            // exception from it is only logged, so it does not change this unit's
                            // outcome.
                            if (sFileInfo.Exists && 0 < sFileInfo.Length && SkipAction.IsActive)
                            {
                                SkipAction.Execute(this, true);
                            }
                        }
                        catch (Exception e)
                        {
                            Logging.DebugException(e);
                        }
                    }
                }
                doEvents();
                //-----
                StaticData.GetRealTimeInformation().SetEnded(_in, _out, ReturnCode);
                StaticData.GetRealTimeInformation().Write();
                //-----
                StaticData.PutProgress(
                    ProgressMessageIds.Transferred,
                    new string[] { Parent.Parent.Name, Name, _settingPath, _in, _out, _skp, ReturnCode.ToString() }
                );
            }

            // This record also carries the run's start time and the start and end times of both
            // branch actions.
            if (!hasError)
            {
                using (RecentResult rResult = new RecentResult())
                {
                    var a = new ResultAny();
                    a.Flow = Parent.Parent.Name;
                    a.StartDateTime = sDateTime;
                    a.InputDataFileName = _in;
                    a.Index = (Position == 1) ? Result.IndexType.FirstApplication : Result.IndexType.NotFirstApplication;
                    a.Name = Name;
                    a.SettingPath = _settingPath;
                    a.Parameters = Parameters;
                    a.IsProcessContinuedWhenNoDataTransferrd = IsProcessContinuedWhenNoDataTransferred;
                    a.IsProcessContinuedWhenAnyDataTransferrd = IsProcessContinuedWhenAnyDataTransferred;
                    a.ExitCode = ReturnCode;
                    a.OutputDataFileName = _out;

                    var fa = new ResultAnyFault();
                    fa.StartDateTime = FaultAction.StartDateTime;
                    fa.EndDateTime = FaultAction.EndDateTime;
                    fa.SuccessCodePattern = FaultAction.SuccessCodePattern;
                    fa.ProgramPath = FaultAction.ProgramPath;
                    fa.ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments);
                    fa.ProgramExitCode = FaultAction.ProgramExitCode;

                    var sa = new ResultAnySkip();
                    sa.StartDateTime = SkipAction.StartDateTime;
                    sa.SuccessCodePattern = SkipAction.SuccessCodePattern;
                    sa.ProgramPath = SkipAction.ProgramPath;
                    sa.ProgramArguments = ResultExecution.GetProgramArguments(SkipAction.ProgramArguments);
                    sa.ProgramExitCode = SkipAction.ProgramExitCode;
                    sa.EndDateTime = SkipAction.EndDateTime;

                    a.ChildAnyNumber = 1;
                    fa.ChildAnyNumber = 1;
                    sa.ChildAnyNumber = 1;

                    rResult.ResultAppendAny(a, fa, sa);
                }
            }

            // Children run only when ReturnCode is 0 and this unit ended normally. ReturnCode is
            // never reassigned in this method on the pre-check failure path.
            if (ReturnCode == 0 && EndedNormally && ChildAny != null)
            {
                // Inactive children are skipped. Each active child takes this unit's Parent and
                // Position and runs with its own number. The first child that does not end
                // normally stops the loop and passes its return code up to this unit.
                for (int i = 0; i < ChildAny.Length; i++)
                {
                    doEvents();

                    if (ChildAny[i].Any.IsActive)
                    {
                        ChildAny[i].Any.Parent = Parent;
                        ChildAny[i].Any.Position = Position;
                        ChildAny[i].Any.Execute(ChildAny[i].ChildAnyNumber);

                        if (!ChildAny[i].Any.EndedNormally)
                        {
                            ReturnCode = ChildAny[i].Any.ReturnCode;
                            EndedNormally = false;
                            break;
                        }
                    }
                }
            }

            Logging.DebugFinishing();
        }
    }
}
/* AfpDLL : src/AnyChild.cs */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// Pairs a child unit with the number passed to its Execute call. Both are persisted as XML
    /// elements.
    /// </summary>
    public class AnyChild
    {
        [XmlElement(Type = typeof(int))]
        public int ChildAnyNumber { get; set; }

        [XmlElement(Type = typeof(ChildAnyType))]
        public ChildAnyType Any { get; set; }
    }
}
/* AfpDLL : src/ApplicationEventArgs.cs */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// Event data about one unit's run. The protected constructor fills defaults that the public
    /// constructors then override. FileName stays empty unless the six-argument constructor is
    /// used.
    /// </summary>
    public class ApplicationEventArgs : System.EventArgs
    {
        /// <summary>位置</summary>
        public int Position { get; protected set; }

        /// <summary>処理名</summary>
        public string Name { get; protected set; }

        /// <summary>処理定義ファイルのパス</summary>
        public string FileName { get; protected set; }

        /// <summary>戻りコード</summary>
        public int ReturnCode { get; protected set; }

        /// <summary>メッセージ</summary>
        public string Message { get; protected set; }

        /// <summary>処理</summary>
        public ApplicationUnit ApplicationUnit { get; protected set; }

        protected ApplicationEventArgs()
        {
            Position = 0;
            Name = string.Empty;
            ReturnCode = 0;
            Message = string.Empty;
            ApplicationUnit = null;
            FileName = string.Empty;
        }

        public ApplicationEventArgs(int position, string name, int rc, string message, ApplicationUnit application) : this()
        {
            Position = position;
            Name = name;
            ReturnCode = rc;
            Message = message;
            ApplicationUnit = application;
        }

        public ApplicationEventArgs(int position, string name, string fileName, int rc, string message, ApplicationUnit application)
            : this(position, name, rc, message, application)
        {
            FileName = fileName;
        }
    }
}
/* AfpDLL : src/ApplicationFlow.cs */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// The root of a flow's XML settings file. XmlInclude registers the unit and action types that
    /// its sequence may contain, so the serializer can read and write them.
    /// </summary>
    [XmlInclude(typeof(ApplicationSequence))]
    [XmlInclude(typeof(ApplicationUnit))]
    [XmlInclude(typeof(Any))]
    [XmlInclude(typeof(UserProgram))]
    [XmlInclude(typeof(Com))]
    [XmlInclude(typeof(Jxc))]
    [XmlInclude(typeof(Zgn))]
    [XmlInclude(typeof(Merge))]
    [XmlInclude(typeof(UserProgram))]
    [XmlInclude(typeof(BranchAction))]
    [XmlRoot(ElementName = "ApplicationFlow")]
    public class ApplicationFlow : BindingData
    {
        #region ≪フィールド≫

        /// <summary>
        /// Owned by the flow. GetDataSources disposes and replaces it, and SetDataSources reads
        /// from it, so GetDataSources must have run first.
        /// </summary>
        DataSet _dataSources;
        protected string _softwareVersion;
        protected string _name;

        #endregion
        #region ≪プロパティ≫

        [XmlElement(Type = typeof(string))]
        public string Version
        {
            get { return _softwareVersion; }
            // Trimmed on every assignment, including during deserialization.
            set { _softwareVersion = value.Trim(); }
        }

        [XmlElement(Type = typeof(ApplicationSequence))]
        public ApplicationSequence Sequence { get; set; }

        [XmlElement(Type = typeof(string))]
        public string Comment { get; set; }

        /// <summary>
        /// Not stored in the XML. Deserialize sets it from the settings file name.
        /// </summary>
        [XmlIgnore]
        public string Name { get { return _name; } set { _name = value; } }

        /// <summary>
        /// Forwards to the sequence, so Sequence must be assigned before this is used.
        /// </summary>
        [XmlIgnore]
        public string InputDataFileName
        {
            get { return Sequence.InputDataFileName; }
            set { Sequence.InputDataFileName = value; }
        }

        [XmlIgnore]
        public string OutputDataFileName
        {
            get { return Sequence.OutputDataFileName; }
            set { Sequence.OutputDataFileName = value; }
        }

        /// <summary>
        /// Taken from the application in slot 2 of the sequence. It is empty when that application
        /// is inactive or is not a Com unit.
        /// </summary>
        [XmlIgnore]
        public string User
        {
            get
            {
                if (Sequence.Applications[2].IsActive == false)
                {
                    return string.Empty;
                }

                var com = Sequence.Applications[2] as Com;
                if (com == null)
                {
                    return string.Empty;
                }
                return com.User;
            }
            private set { }
        }

        [XmlIgnore]
        public string File
        {
            get
            {
                if (Sequence.Applications[2].IsActive == false)
                {
                    return string.Empty;
                }

                var com = Sequence.Applications[2] as Com;
                if (com == null)
                {
                    return string.Empty;
                }
                return com.File;
            }
            private set { }
        }
        #endregion

        /// <summary>
        /// Set from the sequence at the end of each Execute, and reset to true at its start.
        /// </summary>
        [XmlIgnore]
        public bool EndedNormally { get; protected set; }

        [XmlIgnore]
        public int ReturnCode { get; protected set; }

        [XmlIgnore]
        public bool WithoutTransmission { get; set; }

        #region ≪プロパティ以外≫

        #region デリゲート ハンドラ
        /// <summary>processes being executed at time by the application flow</summary>
        public event EventHandler<ApplicationFlowEventArgs> ApplicationFlowStarted;
        /// <summary>processes being executed at time by the application flow</summary>
        public event EventHandler<ApplicationFlowEventArgs> ApplicationFlowEnded;
        #endregion
        #endregion

        #region ≪コンストラクタ≫

        /// <summary>
        /// Sequence is not created here. It is filled by deserialization.
        /// </summary>
        public ApplicationFlow()
        {
            _dataSources = null;
            _softwareVersion = Common.GetAfpSettingsVersion();
            _name = string.Empty;
            Comment = string.Empty;
            EndedNormally = true;
            ReturnCode = 0;
        }
        #endregion

        /// <summary>
        /// Trims the name and version, replaces a null comment with an empty string, and then
        /// repairs the sequence.
        /// </summary>
        public void RepairValues()
        {
            Logging.DebugBegan();
            Name = Name.Trim(StaticData.WhiteSpaceCollapse);
            _softwareVersion = _softwareVersion.Trim(StaticData.WhiteSpaceCollapse);
            if (string.IsNullOrEmpty(Comment))
            {
                Comment = string.Empty;
            }
            Sequence.RepairValues();
        }

        /// <summary>
        /// Execute the application flow
        /// </summary>
        public void Execute()
        {
            Logging.DebugBegan();
            //-----
            Execute(ApplicationFlowTypes.None, null, null, null);
            //-----
            Logging.DebugFinishing();
        }

        /// <summary>
        /// Execute the application flow
        /// </summary>
        public void Execute(ApplicationFlowTypes type, ReceiveInformationDa ri, DataSet ds)
        {
            Logging.DebugBegan();

            //-----
            Execute(type, ri, ds, null);
            //-----
            Logging.DebugFinishing();
        }

        /// <summary>
        /// The flag check uses bitwise AND, so ExecuteWithFlags is detected even when combined with
        /// other bits. None runs the plain sequence, any value with that flag uses the row
        /// overload, and everything else uses the typed overload. The two shorter Execute overloads
        /// end here with null arguments and type None.
        /// </summary>
        public void Execute(ApplicationFlowTypes type, ReceiveInformationDa ri, DataSet ds, DataRowView row)
        {
            Logging.DebugBegan();

            EndedNormally = true;
            ReturnCode = 0;

            // Registers the flow's file names before any unit runs. Any.Execute then reads its
            // input name through DataFiles.
            DataFiles.SetApplicationFlowDataFiles(
                Sequence.InputDataFileName, Sequence.OutputDataFileName);

            if (ApplicationFlowStarted != null)
            {
                ApplicationFlowStarted(this,
                    new ApplicationFlowEventArgs(Name, ReturnCode,
                        Resources.ProgressMessage.ApplicationFlowStarted));
            }

            if ((type & ApplicationFlowTypes.ExecuteWithFlags) == ApplicationFlowTypes.ExecuteWithFlags)
            {
                // The seventh column of the row, or an empty string when no row is given, is
                // handed to the real-time preset as is.
                string flags = (row == null) ? string.Empty : row[6].ToString();
                StaticData.GetRealTimeInformation().Preset(this, Sequence.Applications[0], string.Empty, flags);
            }

            if (type == ApplicationFlowTypes.None)
            {
                Sequence.Execute();
            }
            else if ((type & ApplicationFlowTypes.ExecuteWithFlags) == ApplicationFlowTypes.ExecuteWithFlags)
            {
                Sequence.Execute(ri, ds, row);
            }
            else
            {
                Sequence.Execute(type, ri, ds);
            }

            // The flow's status simply mirrors the sequence's status after the run.
            ReturnCode = Sequence.ReturnCode;
            EndedNormally = Sequence.EndedNormally;

            if (ApplicationFlowEnded != null)
            {
                ApplicationFlowEnded(this,
                    new ApplicationFlowEventArgs(Name, ReturnCode,
                        Resources.ProgressMessage.ApplicationFlowEnded));
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// Each call builds a new DataSet holding the sequence's application list and returns it.
        /// Any set from an earlier call is cleared and disposed first.
        /// </summary>
        public DataSet GetDataSources()
        {
            Logging.DebugBegan();
            if (!(_dataSources == null))
            {
                _dataSources.Clear();
                _dataSources.Dispose();
                _dataSources = null;
            }

            _dataSources = new DataSet("ApplicationFlowDatasources");
            _dataSources.Tables.Add(Sequence.GetApplicationsList());
            return _dataSources;
        }

        public void SetDataSources()
        {
            Logging.DebugBegan();
            // Looks up the table by the name "ApplicationsList". It throws if GetDataSources has
            // not been called first.
            Sequence.SetApplicationList(_dataSources.Tables["ApplicationsList"]);
        }

        public ApplicationFlow Clone()
        {
            Logging.DebugBegan();
            return Clone(this, typeof(ApplicationFlow));
        }

        /// <summary>
        /// Makes a deep copy by serializing to memory and reading it back. XmlIgnore members such
        /// as Name are not carried over. Parent links and Position are rebuilt afterwards, with
        /// Position equal to the array index. Unlike Deserialize, it does not call SetFixedValues
        /// or RepairValues.
        /// </summary>
        public static ApplicationFlow Clone(ApplicationFlow af, System.Type type)
        {
            Logging.DebugBegan();
            ApplicationFlow newAf = null;
            XmlSerializer xmls = new XmlSerializer(type);
            try
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    xmls.Serialize(ms, af);
                    ms.Seek(0, SeekOrigin.Begin);
                    newAf = (ApplicationFlow)xmls.Deserialize(ms);
                }

                newAf.Sequence.Parent = newAf;

                for (int i = 0; i < newAf.Sequence.Applications.Length; i++)
                {
                    newAf.Sequence.Applications[i].Parent = newAf.Sequence;
                    newAf.Sequence.Applications[i].Position = i;
                }

            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                throw e;
            }

            return newAf;
        }

        /// <summary>
        /// Reads "&lt;root&gt;\Settings\Afp\&lt;name&gt;.xml". For example, name Daily reads
        /// root\Settings\Afp\Daily.xml. Each unit's Parent and Position are wired before
        /// SetFixedValues is called on it, and RepairValues runs last on the whole flow.
        /// </summary>
        public static ApplicationFlow Deserialize(System.Type type, string name)
        {
            Logging.DebugBegan();
            string fileName = string.Format("{0}\\{1}\\{2}\\{3}.xml", Common.GetNeoRoot(), "Settings", "Afp", name);

            try
            {
                ApplicationFlow af = null;
                using (StreamReader sr = new StreamReader(fileName))
                {
                    XmlSerializer xs = new XmlSerializer(type);
                    af = (ApplicationFlow)xs.Deserialize(sr);
                }

                af.Name = name;
                af.Sequence.Parent = af;
                for (int i = 0; i < af.Sequence.Applications.Length; i++)
                {
                    af.Sequence.Applications[i].Parent = af.Sequence;
                    af.Sequence.Applications[i].Position = i;
                    af.Sequence.Applications[i].SetFixedValues();
                }

                af.RepairValues();

                return af;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Returns DateTime.MaxValue both when the settings file does not exist and when reading
        /// its information fails.
        /// </summary>
        public static DateTime GetLastUpdated(string name)
        {
            Logging.DebugBegan();
            string fileName = string.Format("{0}\\{1}\\{2}\\{3}.xml", Common.GetNeoRoot(), "Settings", "Afp", name);

            try
            {
                FileInfo fInfo = new FileInfo(fileName);
                if (!fInfo.Exists)
                {
                    return DateTime.MaxValue;
                }
                else
                {
                    return fInfo.LastWriteTime;
                }
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                return DateTime.MaxValue;
            }
        }
    }
}
/* AfpDLL : src/ApplicationFlowEventArgs.cs */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// Event data for a whole flow. RepetitionPoint is set only by the three-argument constructor
    /// that takes a point, and that constructor leaves Message empty.
    /// </summary>
    public class ApplicationFlowEventArgs : System.EventArgs
    {
        /// <summary>処理名</summary>
        public string Name { get; protected set; }

        /// <summary>戻りコード</summary>
        public int ReturnCode { get; protected set; }

        /// <summary>メッセージ</summary>
        public string Message { get; protected set; }

        /// <summary>繰り返しポイント</summary>
        public int RepetitionPoint { get; protected set; }

        protected ApplicationFlowEventArgs()
        {
            Name = string.Empty;
            ReturnCode = 0;
            Message = string.Empty;
            RepetitionPoint = 0;
        }

        public ApplicationFlowEventArgs(string name, int rc, string message) : this()
        {
            Name = name;
            ReturnCode = rc;
            Message = message;
        }

        public ApplicationFlowEventArgs(string name, int rc, int point) : this(name, rc, string.Empty)
        {
            RepetitionPoint = point;
        }
    }
}
