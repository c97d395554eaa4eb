/*
 * Runs one application flow, or a set of flows keyed by file name, and reports the outcome through
 * ReturnCode, EndedNormally and StaticData messages. A constructor builds the current flow, fills
 * StaticData.Files and, for the single-flow case, sets MessageId and CycleNo and turns off leading
 * sequence steps according to counts read through ReceiveInformationBiz. Execute then clears
 * earlier results and picks a path from the _type flags. The multi-file path runs a box flow, then
 * each file's assigned flow for rows still processing, then no-receive-file actions for the
 * remaining files. Every change of the current flow goes through setPresent, which raises
 * DecidedApplicationFlow once a handler is attached.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo.Afp.Biz;
using static Privano.Neo.Afp.Biz.Parameters;
using Privano.Neo.Afp.DataAccess;
using static Privano.Neo.Common;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.DataAccess;

namespace Privano.Neo.Afp
{
    public class ControlBiz
    {
        /// <summary>
        /// Copied from the current flow after it runs; executeMultiple can replace it with 6 on
        /// abort, or with 0 in Force mode when no leftover file had a communication step without
        /// NoReceiveFileType.
        /// </summary>
        public int ReturnCode { get; private set; }
        /// <summary>
        /// Starts true in the constructor and again at the start of Execute, and becomes false once
        /// an executed flow did not end normally.
        /// </summary>
        public bool EndedNormally { get; private set; }
        /// <summary>
        /// The sender is the new current flow, and the args carry its name and return code.
        /// </summary>
        public event EventHandler<ApplicationFlowEventArgs> DecidedApplicationFlow;
        /// <summary>
        /// Flag set that chooses the path in Execute; the parameterless constructor stores -1 cast
        /// to the enum until a chained constructor overwrites it.
        /// </summary>
        private ApplicationFlowTypes _type;
        private string _user;
        private ApplicationFlow _present;
        /// <summary>
        /// File name to assigned flow; only the receivers constructor fills it, and executeMultiple
        /// looks flows up by each processing row's File column.
        /// </summary>
        private Dictionary<string, ApplicationFlow> _assignments;
        /// <summary>
        /// Execute and executeMultiple dispose this and create a new instance, so it can change
        /// during a run.
        /// </summary>
        private ReceiveInformationBiz _riBiz;
        /// <summary>
        /// Every assigned file starts false; in Force mode a failed flow sets its file to true, so
        /// its later rows are passed over.
        /// </summary>
        private Dictionary<string, bool> _skipFiles;
        /// <summary>
        /// The flags are tested in the order MultiThreading, ObjectSend, BinarySend, so a value
        /// with several flags takes the first branch that matches.
        /// </summary>
        public void Execute()
        {
            Logging.DebugBegan();

            // The object is created and disposed at once, so Create is its only use here.
            var rtInfo = new RealTimeInformation();
            rtInfo.Create();
            rtInfo.Dispose();

            // When a user name was given, a fresh ReceiveInformationBiz for the same protocol and
            // user replaces the one built by the constructor.
            if (!_user.Equals(string.Empty))
            {
                _riBiz.Dispose();
                _riBiz = new ReceiveInformationBiz(StaticData.Protocol, _user);
            }

            EndedNormally = true;
            ReturnCode = 0;

            StaticData.PrepareAbortion();

            // Clears the stored result status for the current flow name, user and file before any
            // flow runs.
            using (var result = new ResultStatus())
            {
                result.Delete(StaticData.ApplicationFlowName, StaticData.User, StaticData.File);
            }
            using (var recent = new RecentResult())
            {
                // A failed delete sets the flag, and Execute then returns without running a flow
                // or setting IsExecute, leaving ReturnCode at 0 and EndedNormally true.
                if (!recent.Delete())
                {
                    StaticData.IsErrorDeleteRecent = true;
                }
            }
            if (StaticData.IsErrorDeleteRecent)
            {
                return;
            }

            if ((_type & ApplicationFlowTypes.MultiThreading) == ApplicationFlowTypes.MultiThreading)
            {
                // This path reads _assignments and _skipFiles, which only the receivers
                // constructor fills.
                executeMultiple();
            }
            else if ((_type & ApplicationFlowTypes.ObjectSend) == ApplicationFlowTypes.ObjectSend)
            {
                // Both send types pass _type on, so the flow receives the flag that selected it.
                executeSingle();
            }
            else if ((_type & ApplicationFlowTypes.BinarySend) == ApplicationFlowTypes.BinarySend)
            {
                executeSingle();
            }
            else
            {
                // Any other flag combination runs the flow with no type and no receive
                // information.
                executeAlternative();
            }

            // Reached only when the early return above was not taken.
            StaticData.IsExecute = true;

            Logging.DebugFinishing();
        }
        /// <summary>
        /// Only records an abort request in StaticData; the loops in executeMultiple test
        /// RequestedAbort after each flow and break out.
        /// </summary>
        public void Discontinue()
        {
            Logging.DebugBegan();

            StaticData.RequestAbort();

            Logging.DebugFinishing();
        }
        /// <summary>
        /// Null when the parameterless or type-only constructor was used.
        /// </summary>
        public ApplicationFlow GetPresent()
        {
            return _present;
        }
        private void setPresent()
        {
            Logging.DebugBegan();

            // Deserializes the flow named by StaticData.ApplicationFlowName and makes it current
            // through the overload below.
            var flow = ApplicationFlow.Deserialize(typeof(ApplicationFlow), StaticData.ApplicationFlowName);
            setPresent(flow);

            Logging.DebugFinishing();
        }
        private void setPresent(ApplicationFlow present)
        {
            Logging.DebugBegan();

            // In GUI start mode, pending window messages are processed before the current flow
            // changes, so the screen can update between flows.
            if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()))
            {
                Application.DoEvents();
            }
            _present = present;
            // No handler can be attached while a constructor runs, so the setPresent calls from
            // constructors never raise the event; only those made later by executeMultiple can.
            if (DecidedApplicationFlow != null)
            {
                DecidedApplicationFlow(_present, new ApplicationFlowEventArgs(_present.Name, _present.ReturnCode, string.Empty));
            }

            Logging.DebugFinishing();
        }
        private void setPresentFree()
        {
            Logging.DebugBegan();
            Logging.DebugFinishing();
        }
        /// <summary>
        /// True when any file in _skipFiles is marked, meaning some file's flow failed in a
        /// Force-mode run; the scan stops at the first true and gives false for an empty map.
        /// </summary>
        private bool containsSkippedFile()
        {
            Logging.DebugBegan();

            var contains = false;
            foreach (var isSkipped in _skipFiles.Values)
            {
                if (isSkipped)
                {
                    contains = isSkipped;
                    break;
                }
            }

            return contains;
        }
        private void executeAlternative()
        {
            Logging.DebugBegan();

            // Runs the flow without type or receive-information arguments and then copies its
            // outcome.
            _present.Execute();

            ReturnCode = _present.ReturnCode;
            EndedNormally = _present.EndedNormally;

            Logging.DebugFinishing();
        }
        private void executeSingle()
        {
            Logging.DebugBegan();

            // Gives the flow the type flags plus the data access and receive information held by
            // _riBiz, then copies its outcome.
            _present.Execute(_type, _riBiz.DataAccess, _riBiz.ReceiveInformation);

            ReturnCode = _present.ReturnCode;
            EndedNormally = _present.EndedNormally;

            Logging.DebugFinishing();
        }
        /// <summary>
        /// Works in stages: an optional box flow, the assigned flow for each processing row, a
        /// no-receive-file pass over the files not yet handled, and a final report to the parent
        /// whose kind depends on abort, normal end and mode.
        /// </summary>
        private void executeMultiple()
        {
            Logging.DebugBegan();

            // Stays true unless a leftover assigned file's communication step lacks
            // NoReceiveFileType; in Force mode it decides whether ReturnCode is reset to 0.
            var isAllNoReceiveFileType = true;

            var flowBox = default(ApplicationFlow);
            StaticData.PutProgress(ProgressMessageIds.BoxBeingMade, new string[] { _user });

            // The box flow runs only when nothing is suspending for the files and no abort was
            // requested; otherwise the run resumes from the rows already stored.
            if (!StaticData.RequestedAbort && _riBiz.CountSuspending(StaticData.Files) <= 0)
            {
                // The trailing null means no processing row is given, unlike the per-file runs
                // below.
                _present.Execute(_type, _riBiz.DataAccess, _riBiz.ReceiveInformation, null);

                // A new ReceiveInformationBiz for StaticData.User replaces the one the box flow
                // used, so the processing query below uses a fresh instance.
                _riBiz.Dispose();
                _riBiz = null;
                _riBiz = new ReceiveInformationBiz(StaticData.Protocol, StaticData.User);

                // A failed box run records its return code and clears EndedNormally, but the
                // per-file loop below still runs.
                if (!_present.EndedNormally)
                {
                    ReturnCode = _present.ReturnCode;
                    EndedNormally = false;
                }
                else
                {
                    setPresentFree();
                }
            }

            // Holds the files met among processing rows that were not skipped; the leftover pass
            // ignores these.
            var fileSkips = default(Dictionary<string, bool>);

            using (var processingView = _riBiz.GetProcessing(StaticData.Files))
            {
                fileSkips = new Dictionary<string, bool>();

                foreach (System.Data.DataRowView processing in processingView)
                {
                    var isSkipped = false;
                    // TryGetValue leaves isSkipped false for a file missing from _skipFiles, so
                    // such a row is processed.
                    _skipFiles.TryGetValue(processing[ReceiveInformationDa.Columns.File.ToString()].ToString(), out isSkipped);
                    if (!isSkipped)
                    {
                        // A file with several processing rows is recorded once, but its flow runs
                        // once per row.
                        if (!fileSkips.ContainsKey((string)processing["File"]))
                        {
                            fileSkips.Add((string)processing["File"], true);
                        }

                        flowBox = default(ApplicationFlow);

                        // A row whose file has no assigned flow is still recorded as handled but
                        // runs nothing.
                        if (_assignments.TryGetValue((string)processing["File"], out flowBox))
                        {
                            setPresent(flowBox);

                            _present.Execute(_type, _riBiz.DataAccess, _riBiz.ReceiveInformation, processing);

                            if (!_present.EndedNormally)
                            {
                                EndedNormally = _present.EndedNormally;
                                // In Force mode the failure marks the file as skipped and the loop
                                // goes on; Remove then Add replaces an existing entry and also
                                // adds a missing one without throwing.
                                if (StaticData.Mode.Equals(ModeOptionValues.Force.ToString()))
                                {
                                    _skipFiles.Remove(processing[ReceiveInformationDa.Columns.File.ToString()].ToString());
                                    _skipFiles.Add(processing[ReceiveInformationDa.Columns.File.ToString()].ToString(), true);
                                }
                                else
                                {
                                    // Outside Force mode the first failure ends the loop and keeps
                                    // that flow's return code.
                                    ReturnCode = _present.ReturnCode;
                                    break;
                                }
                            }

                            setPresentFree();

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }
                        }
                    }
                }

                // _present is whichever flow ran last, the box flow if no row ran; in Start mode
                // the leftover pass runs only if that flow ended normally.
                if (_present.EndedNormally || !StaticData.Mode.Equals(ModeOptionValues.Start.ToString()))
                {
                    foreach (var file in StaticData.Files)
                    {
                        var isHandled = false;
                        fileSkips.TryGetValue(file, out isHandled);
                        // Files that had a processing row were handled in the loop above.
                        if (isHandled) continue;

                        flowBox = default(ApplicationFlow);

                        if (_assignments.TryGetValue(file, out flowBox))
                        {
                            // The third application of each assigned flow is read as its
                            // communication step.
                            var com = (Com)flowBox.Sequence.Applications[2];
                            if (!com.NoReceiveFileType)
                            {
                                isAllNoReceiveFileType = false;
                            }

                            // For a no-receive-file type with a program path, the third and all
                            // later applications are switched off in the assigned flow itself, so
                            // only the steps before them stay active.
                            if (com.NoReceiveFileType && !com.NoReceiveFileAction.ProgramPath.Equals(string.Empty))
                            {
                                for (int i = 2; i < flowBox.Sequence.Applications.Length; i++)
                                {
                                    flowBox.Sequence.Applications[i].IsActive = false;
                                }
                                setPresent(flowBox);
                                _present.Execute(_type, _riBiz.DataAccess, _riBiz.ReceiveInformation, null);
                                setPresentFree();

                                if (StaticData.RequestedAbort)
                                {
                                    break;
                                }
                            }
                        }
                    }
                }
            }

            // Abort is marked impossible before the final report is written.
            StaticData.IsAbortPossible = false;

            var messageIds = ProgressMessageIds.BoxFinishing;
            var texts = new string[2];
            texts[0] = StaticData.User;
            // The progress message carries the return code as it stands before the abort override
            // below.
            texts[1] = ReturnCode.ToString();
            StaticData.PutProgress(messageIds, texts);

            // Abort takes priority over a normal end; it sets ReturnCode to 6 even if every flow
            // ended normally.
            if (StaticData.RequestedAbort)
            {
                ReturnCode = 6;
                StaticData.PutCancelOfParent("20201019", new string[] { StaticData.User, string.Empty, ReturnCode.ToString() });
            }
            else if (EndedNormally)
            {
                StaticData.PutSuccessOfParent("20201002", new string[] { StaticData.User });
            }
            else
            {
                // In Force mode a failed run with any skipped file is reported as pseudo-success;
                // without skipped files it is reported as success, and ReturnCode becomes 0 only
                // when isAllNoReceiveFileType still holds.
                if (StaticData.Mode.Equals(ModeOptionValues.Force.ToString()))
                {
                    if (containsSkippedFile())
                    {
                        StaticData.PutPseudoSuccessOfParent("20201002", new string[] { StaticData.User });
                    }
                    else
                    {
                        StaticData.PutSuccessOfParent("20201002", new string[] { StaticData.User });
                        if (isAllNoReceiveFileType)
                        {
                            ReturnCode = 0;
                        }
                    }
                }
                else
                {
                    // Outside Force mode a failed run is reported as failure with the current
                    // return code.
                    StaticData.PutFailureOfParent("20201003", ReturnCode, new string[] { StaticData.User, ReturnCode.ToString() });
                }
            }

            Logging.DebugFinishing();
        }
        #region コンストラクタ
        /// <summary>
        /// Every other constructor chains here, so each starts with a normal outcome, an empty user
        /// and no flow.
        /// </summary>
        public ControlBiz()
        {
            ReturnCode = 0;
            EndedNormally = true;
            _present = null;
            _riBiz = null;
            _skipFiles = null;
            _type = (ApplicationFlowTypes)(-1);
            _user = string.Empty;
        }
        public ControlBiz(ApplicationFlowTypes type): this()
        {
            _type = type;
        }
        public ControlBiz(ApplicationFlowTypes type, ApplicationFlow instance) : this(type)
        {
            setPresent(instance);
        }
        /// <summary>
        /// The file list becomes the single file of the flow's third application; protocols other
        /// than Jxc and Zengin get no further setup, so all their applications stay as given.
        /// </summary>
        public ControlBiz(ApplicationFlowTypes type, string user, ApplicationFlow instance) : this(type, instance)
        {
            _user = user;
            StaticData.Files = new string[1] { ((Com)instance.Sequence.Applications[2]).File };
            _riBiz = new ReceiveInformationBiz(StaticData.Protocol, _user);

            if (StaticData.Protocol.Equals(Protocol.Jxc.ToString()))
            {
                initializeJxcOrdinarily();
            }
            else if (StaticData.Protocol.Equals(Protocol.Zengin.ToString()))
            {
                initializeZgnOrdinarily();
            }
        }
        /// <summary>
        /// For BinarySend it first settles StaticData.MessageId, then turns off leading
        /// applications by the stored state of that file and message ID. Ready data turns off the
        /// first two; nothing untreated but something sent turns off the first three. For
        /// ObjectSend without Clean, suspending data turns off the first and third.
        /// </summary>
        private void initializeJxcOrdinarily()
        {
            var com = (Com)_present.Sequence.Applications[2];

            if ((_type & ApplicationFlowTypes.BinarySend) == ApplicationFlowTypes.BinarySend)
            {
                // With stock-untreated on, a new message ID is always made: a 17-digit timestamp
                // down to milliseconds, then "@", then the user's JXC_SelfURI.
                if (StaticData.IsStockUntreatedFile.Equals(ValidOptionValues.On.ToString()))
                {
                    // 送受信ボックス IDの作成
                    using (var selfView = StaticData.GetUser(com.User))
                    {
                        // An unknown user is reported and construction ends with an exception.
                        if (selfView.Count <= 0)
                        {
                            StaticData.PutError("20201592", new string[] { com.User });
                            throw new Exception();
                        }
                        StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}@{1}", DateTime.Now, selfView[0]["JXC_SelfURI"]);
                    }
                }

                // Otherwise the message ID stored for a send in progress is reused, and a new one
                // is made only when there is none.
                if (StaticData.MessageId.Equals(string.Empty))
                {
                    using (var sendProcessingView = _riBiz.GetSendProcessing(StaticData.Files[0]))
                    {
                        if (0 < sendProcessingView.Count)
                        {
                            StaticData.MessageId = sendProcessingView[0][ReceiveInformationDa.Columns.MessageId.ToString()].ToString();
                        }
                        else
                        {
                            // 送受信ボックス IDの作成
                            using (var selfView = StaticData.GetUser(com.User))
                            {
                                if (selfView.Count <= 0)
                                {
                                    StaticData.PutError("20201592", new string[] { com.User });
                                    throw new Exception();
                                }
                                StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}@{1}", DateTime.Now, selfView[0]["JXC_SelfURI"]);
                            }
                        }
                    }
                }

                // With Clean on, the method only ensures a message ID exists and leaves every
                // application active.
                if (StaticData.Clean.Equals(ValidOptionValues.On.ToString()))
                {
                    if (StaticData.MessageId.Equals(string.Empty))
                    {
                        using (var selfView = StaticData.GetUser(com.User))
                        {
                            if (selfView.Count <= 0)
                            {
                                StaticData.PutError("20201592", new string[] { com.User });
                                throw new Exception();
                            }
                            StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}@{1}", DateTime.Now, selfView[0]["JXC_SelfURI"]);
                        }
                    }

                    return;
                }

                if (_riBiz.CountReady(StaticData.Files[0], StaticData.MessageId) > 0)
                {
                    _present.Sequence.Applications[0].IsActive = false;
                    _present.Sequence.Applications[1].IsActive = false;
                    return;
                }

                // The sent check is reached only when nothing is untreated; with untreated data
                // all applications stay active.
                if (_riBiz.CountUntreated(StaticData.Files[0], StaticData.MessageId) <= 0)
                { 
                    if (_riBiz.CountSent(StaticData.Files[0], StaticData.MessageId) > 0)
                    {
                        _present.Sequence.Applications[0].IsActive = false;
                        _present.Sequence.Applications[1].IsActive = false;
                        _present.Sequence.Applications[2].IsActive = false;
                        return;
                    }

                    if (StaticData.MessageId.Equals(string.Empty))
                    {
                        using (var selfView = StaticData.GetUser(com.User))
                        {
                            if (selfView.Count <= 0)
                            {
                                StaticData.PutError("20201592", new string[] { com.User });
                                throw new Exception();
                            }
                            StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}@{1}", DateTime.Now, selfView[0]["JXC_SelfURI"]);
                        }
                    }
                }
            }
            else if ((_type & ApplicationFlowTypes.ObjectSend) == ApplicationFlowTypes.ObjectSend)
            {
                // Clean on skips the check, so all applications stay active.
                if (!StaticData.Clean.Equals(ValidOptionValues.On.ToString()))
                {
                    if (_riBiz.CountSuspending(StaticData.Files) > 0)
                    {
                        _present.Sequence.Applications[0].IsActive = false;
                        _present.Sequence.Applications[2].IsActive = false;
                        return;
                    }
                }
            }
        }
        /// <summary>
        /// The fifth application is always turned off first. CycleNo becomes 0 without cycle
        /// control. With it, BinarySend with Clean off reuses the cycle of the send in progress,
        /// while Clean on always takes the next stored cycle. Then the message ID is set, and the
        /// first matching check (untreated, ready, sent, received, suspending) decides which
        /// leading applications are turned off.
        /// </summary>
        private void initializeZgnOrdinarily()
        {
            _present.Sequence.Applications[4].IsActive = false;

            var com = (Com)_present.Sequence.Applications[2];

            var sElm = StaticData.FileSetting.Element("IsCycleControl");
            var isCycleControl = false;
            // A value that is not a valid boolean leaves cycle control off.
            bool.TryParse(sElm.Value, out isCycleControl);

            if (isCycleControl)
            {
                if (StaticData.Clean.Equals(ValidOptionValues.Off.ToString()))
                {
                    if ((_type & ApplicationFlowTypes.BinarySend) == ApplicationFlowTypes.BinarySend)
                    {
                        // 送信処理中データの取得
                        using (var processingView = _riBiz.GetSendProcessing(StaticData.Files[0]))
                        {
                            if (0 < processingView.Count)
                            {
                                int cycleSequence = 0;
                                // A CycleNo column that does not parse leaves the cycle number at
                                // 0.
                                int.TryParse(processingView[0][ReceiveInformationDa.Columns.CycleNo.ToString()].ToString(), out cycleSequence);

                                StaticData.CycleNo = cycleSequence;
                            }
                            else
                            {
                                var biz = new CycleControl(StaticData.User);
                                var xDocument = default(XDocument);
                                if (biz.Exist())
                                {
                                    xDocument = biz.Load();
                                    // The next cycle follows the last one stored for this file and
                                    // direction, for example 4 gives 5; without a cycle file it
                                    // starts at 1.
                                    StaticData.CycleNo = biz.GetCycleNo(xDocument, StaticData.File, StaticData.SendOrReceive) + 1;
                                }
                                else
                                {
                                    StaticData.CycleNo = 1;
                                }
                            }
                        }
                    }
                    else
                    {
                        if (_riBiz.CountReceived(StaticData.File) <= 0)
                        {
                            _riBiz.CountSuspending(new string[] { StaticData.File });
                        }
                    }
                }
                else
                {
                    var biz = new CycleControl(StaticData.User);
                    var xDocument = default(XDocument);
                    if (biz.Exist())
                    {
                        xDocument = biz.Load();
                        StaticData.CycleNo = biz.GetCycleNo(xDocument, StaticData.File, StaticData.SendOrReceive) + 1;
                    }
                    else
                    {
                        StaticData.CycleNo = 1;
                    }
                }
            }
            else
            {
                StaticData.CycleNo = 0;
            }

            if ((_type & ApplicationFlowTypes.BinarySend) == ApplicationFlowTypes.BinarySend)
            {
                if (StaticData.IsStockUntreatedFile.Equals(ValidOptionValues.On.ToString()))
                {
                    // The ID is a timestamp, a hyphen and the cycle number padded to at least two
                    // digits, so cycle 5 gives "-05" and cycle 123 gives "-123".
                    StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}-{1:00}", DateTime.Now, StaticData.CycleNo);
                }

                if (StaticData.MessageId.Equals(string.Empty))
                {
                    using (var sendProcessingView = _riBiz.GetSendProcessing(StaticData.Files[0]))
                    {
                        if (0 < sendProcessingView.Count)
                        {
                            StaticData.MessageId = sendProcessingView[0][ReceiveInformationDa.Columns.MessageId.ToString()].ToString();
                        }
                        else
                        {
                            StaticData.MessageId = string.Format("{0:yyyyMMddHHmmssfff}-{1:00}", DateTime.Now, StaticData.CycleNo);
                        }
                    }
                }
            }

            // With Clean on no application is turned off here.
            if (StaticData.Clean.Equals(ValidOptionValues.On.ToString()))
            {
                return;
            }

            // Untreated data leaves every application active; the checks below run only when this
            // count is zero.
            if (_riBiz.CountUntreated(StaticData.File, StaticData.MessageId) > 0)
            {
                return;
            }

            if (_riBiz.CountReady(StaticData.File, StaticData.MessageId) > 0)
            {
                _present.Sequence.Applications[0].IsActive = false;
                _present.Sequence.Applications[1].IsActive = false;
                return;
            }

            if (_riBiz.CountSent(StaticData.File, StaticData.MessageId) > 0)
            {
                _present.Sequence.Applications[0].IsActive = false;
                _present.Sequence.Applications[1].IsActive = false;
                _present.Sequence.Applications[2].IsActive = false;
                return;
            }

            // Received or suspending data turns off the first and third applications but keeps the
            // second.
            if (_riBiz.CountReceived(StaticData.File) > 0)
            {
                _present.Sequence.Applications[0].IsActive = false;
                _present.Sequence.Applications[2].IsActive = false;
                return;
            }

            if (_riBiz.CountSuspending(StaticData.Files) > 0)
            {
                _present.Sequence.Applications[0].IsActive = false;
                _present.Sequence.Applications[2].IsActive = false;
                return;
            }
        }
        /// <summary>
        /// Files are listed in the map's enumeration order, taken from each flow's third
        /// application; two flows naming the same file make _skipFiles.Add throw.
        /// </summary>
        public ControlBiz(ApplicationFlowTypes type, string user, Dictionary<string, ApplicationFlow> receivers) : this(type)
        {
            _user = user;
            _assignments = receivers;
            StaticData.Files = new string[_assignments.Count];
            _skipFiles = new Dictionary<string, bool>();

            int num = 0;
            foreach (var flowBox in _assignments.Values)
            {
                StaticData.Files[num++] = ((Jxc)flowBox.Sequence.Applications[2]).File;
                _skipFiles.Add(((Jxc)flowBox.Sequence.Applications[2]).File, false);
            }

            _riBiz = new ReceiveInformationBiz(StaticData.Protocol, _user);

            // With suspending data and Clean not on, the flow assigned to the first processing
            // row's file becomes current, so the run resumes there.
            if (_riBiz.CountSuspending(StaticData.Files) > 0 && StaticData.Clean.Equals(ValidOptionValues.On.ToString()).Equals(false))
            {
                using (var processingView = _riBiz.GetProcessing(StaticData.Files))
                {
                    var firstFile = processingView[0][ReceiveInformationDa.Columns.File.ToString()].ToString();
                    var flowBox = default(ApplicationFlow);
                    _assignments.TryGetValue(firstFile, out flowBox);
                    setPresent(flowBox);
                }
            }
            else
            {
                // Otherwise a box flow is built from a clone of the first assigned flow: it is
                // renamed, its data file names are cleared, and only its third application stays
                // active, named as the box receive step with the no-receive-file settings reset.
                var flowBox = _assignments.Values.First().Clone();
                flowBox.Name = DataAccess.Utility.GetIndexString("FlowBoxName");
                flowBox.Sequence.InputDataFileName = string.Empty;
                flowBox.Sequence.OutputDataFileName = string.Empty;
                for (int i = 0; i < flowBox.Sequence.Applications.Length; i++)
                {
                    if (i.Equals(2))
                    {
                        flowBox.Sequence.Applications[i].IsActive = true;
                        flowBox.Sequence.Applications[i].Name = DataAccess.Utility.GetProgressMessageString("BoxReceiveJxcName");
                        ((Com)flowBox.Sequence.Applications[i]).NoReceiveFileType = false;
                        ((Com)flowBox.Sequence.Applications[i]).NoReceiveFileActionProgramPath = string.Empty;
                    }
                    else
                    {
                        flowBox.Sequence.Applications[i].IsActive = false;
                    }
                }

                setPresent(flowBox);
            }
        }
        #endregion
    }
}
