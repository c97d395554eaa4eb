/*
 * Builds an XML record of the latest run from the shared static ResultExecution lists and saves it
 * as Data/Afp/RecentResult.xml under the Neo root, with helpers that copy or delete that file. The
 * ResultAppend methods fill those lists during a run. Each main record is added together with its
 * fault, skip, no-receive-file or protocol companion, so the companion lists stay aligned by
 * position and carry the same flow, group and index. Write then regroups the data in place:
 * setFlowName reassigns Com flows, transmission Com records move into their own section, and
 * setGroupID gives each downstream step the group of the step whose output file it reads. Each
 * application flow is then written group by group, followed by the Transmission section.
 */
using Privano.Neo.Afp.DataAccess.Resources;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// Instances hold only file paths and a Common instance. All run data lives in the static
    /// ResultExecution, so every instance reads and changes the same lists.
    /// </summary>
    public class RecentResult : IDisposable
    {
        /// <summary>
        /// Folder of the result file. Write creates it when it is missing, just before saving.
        /// </summary>
        private string _dirPath = "";
        /// <summary>
        /// Full path of RecentResult.xml inside _dirPath. Write saves to it, Copy reads from it and
        /// the parameterless Delete removes it.
        /// </summary>
        private string _filePath = "";
        /// <summary>
        /// Used only for the disk-full check that Write and Copy make before they touch the disk.
        /// </summary>
        private Common _cmn;

        /// <summary>
        /// Both paths are fixed here, once per instance, from the Neo root as it is at construction
        /// time.
        /// </summary>
        public RecentResult()
        {
            _dirPath = Path.Combine(Common.GetNeoRoot(), Path.Combine("Data", "Afp"));
            _filePath = Path.Combine(_dirPath, "RecentResult.xml");
            _cmn = Common.GetInstance();
        }

        /// <summary>
        /// Calls Dispose, which only logs and suppresses finalization. The class holds no stream or
        /// handle of its own to release.
        /// </summary>
        ~RecentResult()
        {
            this.Dispose();
        }

        #region private method

        /// <summary>
        /// Declaration at the head of the saved file: XML 1.0, UTF-8, standalone set to yes.
        /// </summary>
        private XDocument createDeclaration()
        {
            Logging.DebugBegan();

            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"));
        }

        /// <summary>
        /// Root element of the document. Every attribute is read straight from the run-wide values
        /// in ResultExecution, plus the format version from Common. Write later adds the flow
        /// sections and the Transmission section as its children.
        /// </summary>
        private XElement createExecution()
        {
            Logging.DebugBegan();

            return new XElement("Execution",
                                new XAttribute("Version", Common.GetAfpRecentResultVersion()),
                                new XAttribute("ScheduleDateTime", ResultExecution.ScheduleDateTime),
                                new XAttribute("StartDateTime", ResultExecution.StartDateTime),
                                new XAttribute("Type", ResultExecution.Type),
                                new XAttribute("Box", ResultExecution.Box),
                                new XAttribute("Name", ResultExecution.Name),
                                new XAttribute("InputDataFileName", ResultExecution.InputDataFileName),
                                new XAttribute("RelationID", ResultExecution.RelationID),
                                new XAttribute("ExitCode", ResultExecution.ExitCode),
                                new XAttribute("ErrorExecutionNumber", ResultExecution.ErrorExecutionNumber),
                                new XAttribute("ErrorApplicationUnitType", ResultExecution.ErrorApplicationUnitType),
                                new XAttribute("OutputDataFileName", ResultExecution.OutputDataFileName),
                                new XAttribute("EndDateTime", ResultExecution.EndDateTime));
        }

        /// <summary>
        /// Header element of one flow. ReceiveCount is the value Write computes with
        /// getReceiveCount just before building the flow sections.
        /// </summary>
        private XElement createApplicationFlow(string flow, int receiveCount)
        {
            Logging.DebugBegan();

            return new XElement("ApplicationFlow",
                                new XAttribute("Name", flow),
                                new XAttribute("ReceiveCount", receiveCount));
        }

        /// <summary>
        /// Builds a child element named by elementName (FaultAction, SkipAction or
        /// NoReceiveFileAction) from a branch record. A null record returns null. LINQ to XML
        /// ignores null content, so the parent element is then written without that child. Any
        /// error while building is logged and also yields null.
        /// </summary>
        private XElement createBranchAction(string elementName, ResultBaseBranch data)
        {
            Logging.DebugBegan();

            XElement ret = null;

            if (data == null)
            {
                return ret;
            }

            try
            {
                ret = new XElement(elementName,
                                   new XAttribute("StartDateTime", Common.Nz(data.StartDateTime, string.Empty)),
                                   new XAttribute("SuccessCodePattern", Common.Nz(data.SuccessCodePattern, string.Empty)),
                                   new XAttribute("ProgramPath", Common.Nz(data.ProgramPath, string.Empty)),
                                   new XAttribute("ProgramArguments", Common.Nz(data.ProgramArguments, string.Empty)),
                                   new XAttribute("ProgramExitCode", data.ProgramExitCode),
                                   new XAttribute("EndDateTime", Common.Nz(data.EndDateTime, string.Empty)));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return ret;
        }

        /// <summary>
        /// Element for one user program step, with its fault record nested as a FaultAction child
        /// when that record is present. Index is written as the enum's integer value, not its name.
        /// An error while building is logged and null is returned.
        /// </summary>
        private XElement createUserAppli(ResultUserProgram data, ResultUserProgramFault fault)
        {
            Logging.DebugBegan();

            XElement ret = null;

            try
            {
                ret = new XElement("ApplicationUnit",
                                   new XAttribute("GroupID", data.GroupID),
                                   new XAttribute("ExecutionNumber", data.ExecutionNumber),
                                   new XAttribute("Index", (int)data.Index),
                                   new XAttribute("Type", data.UnitType),
                                   new XAttribute("StartDateTime", Common.Nz(data.StartDateTime, string.Empty)),
                                   new XAttribute("InputDataFileName", Common.Nz(data.InputDataFileName, string.Empty)),
                                   new XAttribute("Name", Common.Nz(data.Name, string.Empty)),
                                   new XAttribute("ProgramPath", Common.Nz(data.ProgramPath, string.Empty)),
                                   new XAttribute("ProgramArguments", Common.Nz(data.ProgramArguments, string.Empty)),
                                   new XAttribute("ProgramExitCode", data.ProgramExitCode),
                                   new XAttribute("IndexOfInput", data.IndexOfInput),
                                   new XAttribute("IndexOfOutput", data.IndexOfOutput),
                                   new XAttribute("ExitCode", data.ExitCode),
                                   new XAttribute("OutputDataFileName", Common.Nz(data.OutputDataFileName, string.Empty)),
                                   new XAttribute("EndDateTime", Common.Nz(data.EndDateTime, string.Empty)),
                                   createBranchAction("FaultAction", fault));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return ret;
        }

        /// <summary>
        /// Unlike the other builders, this one appends straight to the element passed in. It adds
        /// one ApplicationUnit per AnyTran record that matches flow, index and group, in ascending
        /// ChildAnyNumber order. Each record's fault and skip records are looked up with the same
        /// flow, index, group and child number. If an error occurs midway, elements already
        /// appended stay and the rest are skipped.
        /// </summary>
        private void createAnyApply(XElement XE_AFP, string flow, Result.IndexType index, int groupID)
        {
            Logging.DebugBegan();

            try
            {
                // With no AnyTran records at all there is nothing to filter, so the element is
                // left untouched.
                if (ResultExecution.AnyTran.Count() == 0) { return; }

                // Example: records of flow A, backward index, group 1, with ChildAnyNumber 2 and
                // 1, are written as child 1 and then child 2. Records of group 0 or of another
                // flow are left for other calls.
                foreach (ResultAny data in ResultExecution.AnyTran.Where(any => any.Flow.Equals(flow) && any.Index == index && any.GroupID == groupID).OrderBy(any => any.ChildAnyNumber))
                {
                    ResultAnyFault fault = ResultExecution.GetAnyTranFault(flow, index, groupID, data.ChildAnyNumber);
                    ResultAnySkip skip = ResultExecution.GetAnyTranSkip(flow, index, groupID, data.ChildAnyNumber);

                    XE_AFP.Add(new XElement("ApplicationUnit",
                                            new XAttribute("GroupID", data.GroupID),
                                            new XAttribute("ExecutionNumber", data.ExecutionNumber),
                                            new XAttribute("Index", (int)data.Index),
                                            new XAttribute("Type", data.UnitType),
                                            new XAttribute("ChildAnyNumber", data.ChildAnyNumber),
                                            new XAttribute("StartDateTime", Common.Nz(data.StartDateTime, string.Empty)),
                                            new XAttribute("InputDataFileName", Common.Nz(data.InputDataFileName, string.Empty)),
                                            new XAttribute("Name", Common.Nz(data.Name, string.Empty)),
                                            new XAttribute("SettingPath", Common.Nz(data.SettingPath, string.Empty)),
                                            new XAttribute("Parameters", Common.Nz(data.Parameters, string.Empty)),
                                            new XAttribute("IsProcessContinuedWhenNoDataTransferred", data.IsProcessContinuedWhenNoDataTransferrd),
                                            new XAttribute("IsProcessContinuedWhenAnyDataTransferred", data.IsProcessContinuedWhenAnyDataTransferrd),
                                            new XAttribute("ExitCode", data.ExitCode),
                                            new XAttribute("OutputDataFileName", Common.Nz(data.OutputDataFileName, string.Empty)),
                                            new XAttribute("EndDateTime", Common.Nz(data.EndDateTime, string.Empty)),
                                            createBranchAction("FaultAction", fault),
                                            createBranchAction("SkipAction", skip)));
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Writes the protocol items as attributes Item1 to Item20, with Item n taking Items[n-1].
        /// If there are fewer than 20 items, the indexing throws. The error is logged and null is
        /// returned, so the parent Com element is written without ProtocolInformation.
        /// </summary>
        private XElement createProtocolInformation(ResultComProtocol data)
        {
            Logging.DebugBegan();

            XElement ret = null;

            try
            {
                ret = new XElement("ProtocolInformation",
                                   new XAttribute(string.Format("{0}{1}", "Item", 1), Common.Nz(data.Items[0], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 2), Common.Nz(data.Items[1], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 3), Common.Nz(data.Items[2], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 4), Common.Nz(data.Items[3], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 5), Common.Nz(data.Items[4], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 6), Common.Nz(data.Items[5], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 7), Common.Nz(data.Items[6], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 8), Common.Nz(data.Items[7], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 9), Common.Nz(data.Items[8], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 10), Common.Nz(data.Items[9], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 11), Common.Nz(data.Items[10], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 12), Common.Nz(data.Items[11], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 13), Common.Nz(data.Items[12], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 14), Common.Nz(data.Items[13], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 15), Common.Nz(data.Items[14], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 16), Common.Nz(data.Items[15], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 17), Common.Nz(data.Items[16], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 18), Common.Nz(data.Items[17], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 19), Common.Nz(data.Items[18], string.Empty)),
                                   new XAttribute(string.Format("{0}{1}", "Item", 20), Common.Nz(data.Items[19], string.Empty)));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return ret;
        }

        /// <summary>
        /// Element for one Com step. Its fault and no-receive-file records become branch children,
        /// and its protocol record becomes ProtocolInformation. The records passed in are changed
        /// in place before writing, so callers see the swapped file names afterwards.
        /// </summary>
        private XElement createComAppli(ResultCom data, ResultComFault fault, ResultComNoReceiveFile noReceiveFile, ResultComProtocol protocol, bool isTransmission)
        {
            Logging.DebugBegan();

            XElement ret = null;

            try
            {
                // When the protocol's third item holds a file name that differs from DataFileName,
                // the two values are swapped. Example: Items[2] "b.dat" and DataFileName "a.dat"
                // end as DataFileName "b.dat" and Items[2] "a.dat". The element's DataFileName
                // attribute then shows the protocol's name, and Item3 shows the earlier one. An
                // empty Items[2] leaves both values alone.
                string wk = protocol.Items[2];
                if (!string.IsNullOrEmpty(wk) && !wk.Equals(data.DataFileName))
                {
                    protocol.Items[2] = data.DataFileName;
                    data.DataFileName = wk;
                }

                int groupID = data.GroupID;

                ret = new XElement("ApplicationUnit",
                                   new XAttribute("GroupID", groupID),
                                   new XAttribute("ExecutionNumber", data.ExecutionNumber),
                                   new XAttribute("Index", (int)data.Index),
                                   new XAttribute("Type", data.UnitType),
                                   new XAttribute("StartDateTime", Common.Nz(data.StartDateTime, string.Empty)),
                                   new XAttribute("InputDataFileName", Common.Nz(data.InputDataFileName, string.Empty)),
                                   new XAttribute("Name", Common.Nz(data.Name, string.Empty)),
                                   new XAttribute("Protocol", Common.Nz(data.Protocol, string.Empty)),
                                   new XAttribute("User", Common.Nz(data.User, string.Empty)),
                                   new XAttribute("SendOrReceive", Common.Nz(data.SendOrReceive, string.Empty)),
                                   new XAttribute("File", Common.Nz(data.File, string.Empty)),
                                   new XAttribute("DataFileName", Common.Nz(data.DataFileName, string.Empty)),
                                   new XAttribute("ExitCode", data.ExitCode),
                                   new XAttribute("OutputDataFileName", Common.Nz(data.OutputDataFileName, string.Empty)),
                                   new XAttribute("EndDateTime", Common.Nz(data.EndDateTime, string.Empty)),
                                   createBranchAction("FaultAction", fault),
                                   createBranchAction("NoReceiveFileAction", noReceiveFile),
                                   createProtocolInformation(protocol));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return ret;
        }

        /// <summary>
        /// Common attribute set shared by merge, compress and decompress steps. These steps carry
        /// no branch children.
        /// </summary>
        private XElement createBaseAppli(ResultBaseAppli data)
        {
            Logging.DebugBegan();

            XElement ret = null;

            try
            {
                ret = new XElement("ApplicationUnit",
                                   new XAttribute("GroupID", data.GroupID),
                                   new XAttribute("ExecutionNumber", data.ExecutionNumber),
                                   new XAttribute("Index", (int)data.Index),
                                   new XAttribute("Type", data.UnitType),
                                   new XAttribute("StartDateTime", Common.Nz(data.StartDateTime, string.Empty)),
                                   new XAttribute("InputDataFileName", Common.Nz(data.InputDataFileName, string.Empty)),
                                   new XAttribute("Name", Common.Nz(data.Name, string.Empty)),
                                   new XAttribute("ExitCode", data.ExitCode),
                                   new XAttribute("OutputDataFileName", Common.Nz(data.OutputDataFileName, string.Empty)),
                                   new XAttribute("EndDateTime", Common.Nz(data.EndDateTime, string.Empty)));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return ret;
        }

        /// <summary>
        /// Merge, compress and decompress steps all reuse the base element. Only the Type
        /// attribute, set by the matching ResultAppend method, tells them apart in the file.
        /// </summary>
        private XElement createMergeAppli(ResultMerge data)
        {
            Logging.DebugBegan();

            return createBaseAppli(data);
        }

        private XElement createCompress(ResultCompress data)
        {
            Logging.DebugBegan();

            return createBaseAppli(data);
        }

        private XElement createDeCompress(ResultDeCompress data)
        {
            Logging.DebugBegan();

            return createBaseAppli(data);
        }

        /// <summary>
        /// Counts the Com records of the flow that finished a receive. A record counts when
        /// SendOrReceive matches the receive enum name or "rereceive", ignoring case, when ExitCode
        /// is 0, and when some protocol record of the same flow and group has a non-empty third
        /// item. Example: two receives in flow A with exit codes 0 and 1, both with that item set,
        /// give 1. Write calls this after transmission records have left the lists, so they are
        /// never counted.
        /// </summary>
        private int getReceiveCount(string flow)
        {
            Logging.DebugBegan();

            int count = 0;

            foreach (ResultCom com in ResultExecution.Com)
            {
                if (com.Flow.Equals(flow))
                {
                    if (com.SendOrReceive.ToLower().Equals(Common.SendOrReceive.receive.ToString().ToLower()) ||
                        com.SendOrReceive.ToLower().Equals("rereceive"))
                    {
                        if (com.ExitCode == 0 && ResultExecution.ComProtocol.Where(proto => proto.Flow.Equals(com.Flow) && proto.GroupID == com.GroupID && !string.IsNullOrEmpty(proto.Items[2])).Count() > 0)
                        {
                            count++;
                        }
                    }
                }
            }

            return count;
        }

        /// <summary>
        /// Number of Com records left in the flow. Write uses it as the number of groups to walk,
        /// raising zero to one.
        /// </summary>
        private int getComCount(string flow)
        {
            Logging.DebugBegan();

            return ResultExecution.Com.Where(com => com.Flow.Equals(flow)).Count();
        }

        /// <summary>
        /// Counts AnyTran records with the forward index, across all flows.
        /// </summary>
        private int getForwardAnyTranCount()
        {
            Logging.DebugBegan();

            return ResultExecution.AnyTran.Where(any => any.Index == Result.IndexType.ForwardAnyTran).Count();
        }

        /// <summary>
        /// Counts user programs with the forward index, across all flows.
        /// </summary>
        private int getForwardUserProgramCount()
        {
            Logging.DebugBegan();

            return ResultExecution.UserProgram.Where(user => user.Index == Result.IndexType.ForwardUserProgram).Count();
        }

        /// <summary>
        /// Counts AnyTran records with the backward index, across all flows.
        /// </summary>
        private int getBackwardAnyTranCount()
        {
            Logging.DebugBegan();

            return ResultExecution.AnyTran.Where(any => any.Index == Result.IndexType.BackwardAnyTran).Count();
        }

        /// <summary>
        /// Counts user programs with the backward index, across all flows.
        /// </summary>
        private int getBackwardUserProgramCount()
        {
            Logging.DebugBegan();

            return ResultExecution.UserProgram.Where(user => user.Index == Result.IndexType.BackwardUserProgram).Count();
        }

        /// <summary>
        /// Runs only for box executions. For each Com record it looks for the first step whose
        /// input file is that record's DataFileName. Decompress records are tried first, then
        /// non-forward AnyTran records, then non-forward user programs, and the first match's flow
        /// is copied onto the Com record. The fault, no-receive-file and protocol records at the
        /// same position get the same flow, which relies on the four lists being aligned. A Com
        /// record with no match keeps its flow.
        /// </summary>
        private void setFlowName()
        {
            Logging.DebugBegan();

            if (!ResultExecution.Box) { return; }

            bool isMatch = false;

            #region DeCompress
            for (int i = 0; i < ResultExecution.Com.Count; i++)
            {
                isMatch = false;

                for (int j = 0; j < ResultExecution.DeCompress.Count; j++)
                {
                    if (ResultExecution.Com[i].DataFileName.Equals(ResultExecution.DeCompress[j].InputDataFileName))
                    {
                        ResultExecution.Com[i].Flow = ResultExecution.DeCompress[j].Flow;
                        ResultExecution.ComFault[i].Flow = ResultExecution.Com[i].Flow;
                        ResultExecution.ComNoReceiveFile[i].Flow = ResultExecution.Com[i].Flow;
                        ResultExecution.ComProtocol[i].Flow = ResultExecution.Com[i].Flow;
                        isMatch = true;
                        break;
                    }
                }

                // Once a decompress step has matched, the search for this record ends, so a later
                // AnyTran or user program that reads the same file cannot replace that flow.
                if (isMatch) { continue; }

                // AnyTran records with the forward index are not considered as a source of the
                // flow.
                for (int j = 0; j < ResultExecution.AnyTran.Count; j++)
                {
                    if (ResultExecution.AnyTran[j].Index != Result.IndexType.ForwardAnyTran)
                    {
                        if (ResultExecution.Com[i].DataFileName.Equals(ResultExecution.AnyTran[j].InputDataFileName))
                        {
                            ResultExecution.Com[i].Flow = ResultExecution.AnyTran[j].Flow;
                            ResultExecution.ComFault[i].Flow = ResultExecution.Com[i].Flow;
                            ResultExecution.ComNoReceiveFile[i].Flow = ResultExecution.Com[i].Flow;
                            ResultExecution.ComProtocol[i].Flow = ResultExecution.Com[i].Flow;
                            isMatch = true;
                            break;
                        }
                    }
                }

                if (isMatch) { continue; }

                // User programs with the forward index are skipped, just as forward AnyTran
                // records are above.
                for (int j = 0; j < ResultExecution.UserProgram.Count; j++)
                {
                    if (ResultExecution.UserProgram[j].Index != Result.IndexType.ForwardUserProgram)
                    {
                        if (ResultExecution.Com[i].DataFileName.Equals(ResultExecution.UserProgram[j].InputDataFileName))
                        {
                            ResultExecution.Com[i].Flow = ResultExecution.UserProgram[j].Flow;
                            ResultExecution.ComFault[i].Flow = ResultExecution.Com[i].Flow;
                            ResultExecution.ComNoReceiveFile[i].Flow = ResultExecution.Com[i].Flow;
                            ResultExecution.ComProtocol[i].Flow = ResultExecution.Com[i].Flow;
                            break;
                        }
                    }
                }
            }
            #endregion DeCompress
        }

        /// <summary>
        /// Assigns group numbers in dependency order. Com records are numbered first, by flow
        /// order. Decompress records then take the group of the Com record whose DataFileName they
        /// read. Non-forward AnyTran records and non-forward user programs follow, each taking the
        /// group of the step whose output they read. Later regions read groups set by earlier ones,
        /// so the regions must stay in this order. Forward AnyTran and forward user program records
        /// keep the groups they already had.
        /// </summary>
        private void setGroupID()
        {
            Logging.DebugBegan();

            // Positions of records that found no source step. They get fresh numbers only after
            // their whole list has been matched.
            List<int> unMatchIDs = new List<int>();
            bool isMatch = false;

            #region Transmission
            string comFlow = string.Empty;
            int groupID = 0;

            for (int i = 0; i < ResultExecution.Com.Count; i++)
            {
                // Groups count up across all entries of the same flow, and a change of flow goes
                // on from that flow's earlier entries. Example: flows A, A, B, A give 0, 1, 0, 2.
                // The three parallel lists must get the same value at the same index.
                if (comFlow.Equals(ResultExecution.Com[i].Flow))
                {
                    groupID++;
                }
                else
                {
                    comFlow = ResultExecution.Com[i].Flow;
                    groupID = ResultExecution.Com.Take(i).Count(c => c.Flow.Equals(comFlow));
                }
                ResultExecution.Com[i].GroupID = groupID;
                ResultExecution.ComFault[i].GroupID = groupID;
                ResultExecution.ComNoReceiveFile[i].GroupID = groupID;
                ResultExecution.ComProtocol[i].GroupID = groupID;
            }
            #endregion Transmission

            #region DeCompress
            for (int i = 0; i < ResultExecution.DeCompress.Count; i++)
            {
                isMatch = false;
                // -1 marks the record as unassigned, so it cannot raise the maximum used for
                // unmatched records below.
                ResultExecution.DeCompress[i].GroupID = -1;

                for (int j = 0; j < ResultExecution.Com.Count; j++)
                {
                    if (ResultExecution.DeCompress[i].InputDataFileName.Equals(ResultExecution.Com[j].DataFileName))
                    {
                        ResultExecution.DeCompress[i].GroupID = ResultExecution.Com[j].GroupID;
                        isMatch = true;
                        break;
                    }
                }

                if (!isMatch)
                {
                    unMatchIDs.Add(i);
                }
            }

            // Each unmatched decompress record gets one more than the highest group in its flow,
            // read after the previous assignment. Example: matched groups 0 and 1 plus two
            // unmatched records in the same flow give 2 and then 3.
            foreach (int unMatchID in unMatchIDs)
            {
                ResultExecution.DeCompress[unMatchID].GroupID = ResultExecution.DeCompress.Where(deComp => deComp.Flow.Equals(ResultExecution.DeCompress[unMatchID].Flow)).Select(deComp => deComp.GroupID).Max() + 1;
            }
            unMatchIDs.Clear();
            #endregion DeCompress

            #region Any
            // Only non-forward AnyTran records are regrouped here.
            for (int i = 0; i < ResultExecution.AnyTran.Count; i++)
            {
                if (ResultExecution.AnyTran[i].Index != Result.IndexType.ForwardAnyTran)
                {
                    isMatch = false;
                    // The record starts unassigned, and the fault and skip records at the same
                    // position are kept in step with it.
                    ResultExecution.AnyTran[i].GroupID = -1;
                    ResultExecution.AnyTranFault[i].GroupID = -1;
                    ResultExecution.AnyTranSkip[i].GroupID = -1;

                    // A decompress output is tried first. A Com DataFileName is tried only when no
                    // decompress output matches.
                    for (int j = 0; j < ResultExecution.DeCompress.Count; j++)
                    {
                        if (ResultExecution.AnyTran[i].InputDataFileName.Equals(ResultExecution.DeCompress[j].OutputDataFileName))
                        {
                            ResultExecution.AnyTran[i].GroupID = ResultExecution.DeCompress[j].GroupID;
                            ResultExecution.AnyTranFault[i].GroupID = ResultExecution.DeCompress[j].GroupID;
                            ResultExecution.AnyTranSkip[i].GroupID = ResultExecution.DeCompress[j].GroupID;
                            isMatch = true;
                            break;
                        }
                    }

                    if (!isMatch)
                    {
                        for (int j = 0; j < ResultExecution.Com.Count; j++)
                        {
                            if (ResultExecution.AnyTran[i].InputDataFileName.Equals(ResultExecution.Com[j].DataFileName))
                            {
                                ResultExecution.AnyTran[i].GroupID = ResultExecution.Com[j].GroupID;
                                ResultExecution.AnyTranFault[i].GroupID = ResultExecution.Com[j].GroupID;
                                ResultExecution.AnyTranSkip[i].GroupID = ResultExecution.Com[j].GroupID;
                                isMatch = true;
                                break;
                            }
                        }
                    }

                    // An earlier AnyTran record whose output this record reads overrides both
                    // sources above. A chain of AnyTran steps therefore shares its first link's
                    // group. Example: position 0 reads a decompress output of group 2 and gets 2,
                    // then position 1 reads position 0's output and also gets 2. Only earlier
                    // positions are checked, so a chain must be appended in order.
                    for (int j = 0; j < i; j++)
                    {
                        if (ResultExecution.AnyTran[i].InputDataFileName.Equals(ResultExecution.AnyTran[j].OutputDataFileName))
                        {
                            ResultExecution.AnyTran[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                            ResultExecution.AnyTranFault[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                            ResultExecution.AnyTranSkip[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                            isMatch = true;
                            break;
                        }
                    }

                    if (!isMatch)
                    {
                        unMatchIDs.Add(i);
                    }
                }
            }

            // Unmatched AnyTran records get one more than the highest group among backward AnyTran
            // records of the same flow. The fault and skip records follow that value.
            foreach (int unMatchID in unMatchIDs)
            {
                ResultExecution.AnyTran[unMatchID].GroupID = ResultExecution.AnyTran.Where(any => any.Flow.Equals(ResultExecution.AnyTran[unMatchID].Flow) && any.Index == Result.IndexType.BackwardAnyTran).Select(any => any.GroupID).Max() + 1;
                ResultExecution.AnyTranFault[unMatchID].GroupID = ResultExecution.AnyTran[unMatchID].GroupID;
                ResultExecution.AnyTranSkip[unMatchID].GroupID = ResultExecution.AnyTran[unMatchID].GroupID;
            }
            unMatchIDs.Clear();
            #endregion Any

            #region UserProgram
            for (int i = 0; i < ResultExecution.UserProgram.Count; i++)
            {
                // Only non-forward user programs are regrouped. The sources below are tried in
                // order, and the first match wins.
                if (ResultExecution.UserProgram[i].Index != Result.IndexType.ForwardUserProgram)
                {
                    isMatch = false;
                    ResultExecution.UserProgram[i].GroupID = -1;
                    ResultExecution.UserProgramFault[i].GroupID = -1;

                    // First source: the output of an AnyTran record that is not forward.
                    for (int j = 0; j < ResultExecution.AnyTran.Count; j++)
                    {
                        if (ResultExecution.AnyTran[j].Index != Result.IndexType.ForwardAnyTran)
                        {
                            if (ResultExecution.UserProgram[i].InputDataFileName.Equals(ResultExecution.AnyTran[j].OutputDataFileName))
                            {
                                ResultExecution.UserProgram[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                                ResultExecution.UserProgramFault[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                                isMatch = true;
                                break;
                            }
                        }
                    }

                    if (isMatch) { continue; }

                    // Second source: a decompress output.
                    for (int j = 0; j < ResultExecution.DeCompress.Count; j++)
                    {
                        if (ResultExecution.UserProgram[i].InputDataFileName.Equals(ResultExecution.DeCompress[j].OutputDataFileName))
                        {
                            ResultExecution.UserProgram[i].GroupID = ResultExecution.DeCompress[j].GroupID;
                            ResultExecution.UserProgramFault[i].GroupID = ResultExecution.DeCompress[j].GroupID;
                            isMatch = true;
                            break;
                        }
                    }

                    if (isMatch) { continue; }

                    // Third source: a Com DataFileName.
                    for (int j = 0; j < ResultExecution.Com.Count; j++)
                    {
                        if (ResultExecution.UserProgram[i].InputDataFileName.Equals(ResultExecution.Com[j].DataFileName))
                        {
                            ResultExecution.UserProgram[i].GroupID = ResultExecution.Com[j].GroupID;
                            ResultExecution.UserProgramFault[i].GroupID = ResultExecution.Com[j].GroupID;
                            isMatch = true;
                            break;
                        }
                    }

                    if (isMatch) { continue; }

                    // Fourth source: an AnyTran record of any non-backward index, including
                    // forward ones, which the first source excluded.
                    for (int j = 0; j < ResultExecution.AnyTran.Count; j++)
                    {
                        if (ResultExecution.AnyTran[j].Index != Result.IndexType.BackwardAnyTran)
                        {
                            if (ResultExecution.UserProgram[i].InputDataFileName.Equals(ResultExecution.AnyTran[j].OutputDataFileName))
                            {
                                ResultExecution.UserProgram[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                                ResultExecution.UserProgramFault[i].GroupID = ResultExecution.AnyTran[j].GroupID;
                                isMatch = true;
                                break;
                            }
                        }
                    }

                    if (isMatch) { continue; }

                    // Last source: any user program whose index is not backward.
                    for (int j = 0; j < ResultExecution.UserProgram.Count; j++)
                    {
                        if (ResultExecution.UserProgram[j].Index != Result.IndexType.BackwardUserProgram)
                        {
                            if (ResultExecution.UserProgram[i].InputDataFileName.Equals(ResultExecution.UserProgram[j].OutputDataFileName))
                            {
                                ResultExecution.UserProgram[i].GroupID = ResultExecution.UserProgram[j].GroupID;
                                ResultExecution.UserProgramFault[i].GroupID = ResultExecution.UserProgram[j].GroupID;
                                isMatch = true;
                                break;
                            }
                        }
                    }

                    if (!isMatch)
                    {
                        unMatchIDs.Add(i);
                    }
                }
            }

            // Unmatched user programs get one more than the highest group among backward user
            // programs of the same flow, and the fault record at the same position follows.
            foreach (int unMatchID in unMatchIDs)
            {
                ResultExecution.UserProgram[unMatchID].GroupID = ResultExecution.UserProgram.Where(up => up.Flow.Equals(ResultExecution.UserProgram[unMatchID].Flow) && up.Index == Result.IndexType.BackwardUserProgram).Select(up => up.GroupID).Max() + 1;
                ResultExecution.UserProgramFault[unMatchID].GroupID = ResultExecution.UserProgram[unMatchID].GroupID;
            }
            #endregion UserProgram
        }

        #endregion private method

        #region public method

        /// <summary>
        /// Copies the saved result file to filePath, replacing any file already there. When the
        /// disk is reported full, the error is reported and false is returned without copying. A
        /// copy that throws, for instance because Write has not yet saved the source, is also
        /// reported and returns false.
        /// </summary>
        public bool Copy(string filePath)
        {
            Logging.DebugBegan();

            bool ret = false;

            // The flow name passed to error messages is blank when the current name is the literal
            // "ApplicationFlows".
            string flowName = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;

            // The current relation ID is put on the log before the error is reported, so the
            // message is tied to this run.
            if (_cmn.CheckDiskFull())
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201595", new string[] { flowName, Messages.DiskFull });
                return ret;
            }

            try
            {
                File.Copy(_filePath, filePath, true);
                ret = true;
            }
            catch (Exception ex)
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201595", new string[] { flowName, ex.Message });
            }

            return ret;
        }

        /// <summary>
        /// Only logs and suppresses finalization. No state changes, so the instance stays usable
        /// after this call.
        /// </summary>
        public void Dispose()
        {
            Logging.DebugBegan();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Removes the result file if it exists. A missing file still counts as success. On failure
        /// it reports the error, then also reports a parent failure carrying the file-access exit
        /// code, and returns false.
        /// </summary>
        public bool Delete()
        {
            Logging.DebugBegan();

            bool ret = false;

            try
            {
                if (File.Exists(_filePath)) { File.Delete(_filePath); }
                ret = true;
            }
            catch (Exception ex)
            {
                string flowName = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;
                StaticData.PutError("20201566", new string[] { flowName, ex.Message });
                StaticData.PutFailureOfParent("20201005", (int)CommonEnumerate.ExitCode.FileAccessError, new string[] { flowName, ((int)CommonEnumerate.ExitCode.FileAccessError).ToString() });
            }

            return ret;
        }

        /// <summary>
        /// Same behaviour as the parameterless Delete, but for any path, such as a copy made with
        /// Copy.
        /// </summary>
        public bool Delete(string filePath)
        {
            Logging.DebugBegan();

            bool ret = false;

            try
            {
                if (File.Exists(filePath)) { File.Delete(filePath); }
                ret = true;
            }
            catch (Exception ex)
            {
                string flowName = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;
                StaticData.PutError("20201566", new string[] { flowName, ex.Message });
                StaticData.PutFailureOfParent("20201005", (int)CommonEnumerate.ExitCode.FileAccessError, new string[] { flowName, ((int)CommonEnumerate.ExitCode.FileAccessError).ToString() });
            }

            return ret;
        }

        /// <summary>
        /// Builds and saves the whole result document. It changes the shared ResultExecution state
        /// as it goes: flows and groups are reassigned, transmission Com records are removed from
        /// the Com lists, and Com file names may be swapped with protocol items. It returns true
        /// only after the save succeeds. On a full disk or any exception it reports the error and
        /// returns false, and after an exception the lists may already be partly changed.
        /// </summary>
        public bool Write()
        {
            Logging.DebugBegan();

            bool ret = false;

            string flowName = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;

            if (_cmn.CheckDiskFull())
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201594", new string[] { flowName, Messages.DiskFull });
                return ret;
            }

            try
            {
                // Flows are settled first, because both the choice of transmission records and the
                // group numbering go by flow.
                setFlowName();

                XElement transmission = new XElement("Transmission");
                // The transmission records and their fault, no-receive-file and protocol records
                // are fetched as four lists. The loop below reads them at the same position.
                List<ResultCom> comOfTransmissions = ResultExecution.GetTransmissionComs();
                List<ResultComFault> comFaultOfTransmissions = ResultExecution.GetComFaults(comOfTransmissions);
                List<ResultComNoReceiveFile> comNoReceiveFileOfTransmissions = ResultExecution.GetComNoReceiveFiles(comOfTransmissions);
                List<ResultComProtocol> comProtocolOfTransmissions = ResultExecution.GetComProtocols(comOfTransmissions);
                bool isChanged = false;
                for (int i = 0; i < comOfTransmissions.Count; i++)
                {
                    // Consecutive transmission records of one flow are numbered one past the
                    // previous record, while the first record of each run keeps its group.
                    // Example: flows A, A, B with groups 0, 0, 3 become 0, 1, 3.
                    if (i > 0 && (comOfTransmissions[i].Flow.Equals(comOfTransmissions[i - 1].Flow)))
                    {
                        comOfTransmissions[i].GroupID = comOfTransmissions[i - 1].GroupID + 1;
                        comFaultOfTransmissions[i].GroupID = comOfTransmissions[i].GroupID;
                        comNoReceiveFileOfTransmissions[i].GroupID = comOfTransmissions[i].GroupID;
                        comProtocolOfTransmissions[i].GroupID = comOfTransmissions[i].GroupID;
                    }

                    // Each record is written to the Transmission section and then removed from the
                    // shared lists, so the flow sections below never contain it.
                    transmission.Add(new XElement(createComAppli(comOfTransmissions[i], comFaultOfTransmissions[i], comNoReceiveFileOfTransmissions[i], comProtocolOfTransmissions[i], true)));

                    ResultExecution.Com.Remove(comOfTransmissions[i]);
                    ResultExecution.ComFault.Remove(comFaultOfTransmissions[i]);
                    ResultExecution.ComNoReceiveFile.Remove(comNoReceiveFileOfTransmissions[i]);
                    ResultExecution.ComProtocol.Remove(comProtocolOfTransmissions[i]);

                    if (comOfTransmissions[i].GroupID == 0) { isChanged = true; }
                }

                // If any transmission record ended with group 0, the remaining Com records are
                // numbered by position regardless of flow. Example: three records left in the
                // lists get 0, 1 and 2.
                if (isChanged)
                {
                    for (int i = 0; i < ResultExecution.Com.Count; i++)
                    {
                        ResultExecution.Com[i].GroupID = i;
                        ResultExecution.ComFault[i].GroupID = i;
                        ResultExecution.ComNoReceiveFile[i].GroupID = i;
                        ResultExecution.ComProtocol[i].GroupID = i;
                    }
                }

                // Runs after the removal, so Com groups are counted only over the records that
                // stay in the flow sections. It then reassigns every Com group by flow order.
                setGroupID();

                XDocument XD_AFP = createDeclaration();

                XElement XE_AFP = createExecution();

                // With a merge step, backward user programs are not written in each group. A
                // single one, of group 0, is written after the merge at the end of the flow.
                bool isBk = ResultExecution.HasMergeAppli();

                // A box execution with no registered flow gets one. It is named from the first
                // remaining Com record, or else from the first transmission record. With neither,
                // no name is set here.
                if (ResultExecution.Box && ResultExecution.ApplicationFlow.Count == 0)
                {
                    ResultApplicationFlow apply = new ResultApplicationFlow();
                    if (ResultExecution.Com.Count > 0)
                    {
                        apply.Name = ResultExecution.Com[0].Flow;
                    }
                    else if (comOfTransmissions.Count > 0)
                    {
                        apply.Name = comOfTransmissions[0].Flow;
                    }
                    ResultExecution.AddApplicationFlow(apply);
                }

                // Receive counts are taken now, after regrouping, because getReceiveCount matches
                // protocol records by group.
                for (int i = 0; i < ResultExecution.ApplicationFlow.Count; i++)
                {
                    ResultExecution.ApplicationFlow[i].ReceiveCount = getReceiveCount(ResultExecution.ApplicationFlow[i].Name);
                }

                if (ResultExecution.ApplicationFlow.Count > 0)
                {
                    foreach (ResultApplicationFlow data in ResultExecution.ApplicationFlow)
                    {
                        XElement XE_AF = createApplicationFlow(data.Name, data.ReceiveCount);

                        int comCount = getComCount(data.Name);
                        if (comCount == 0)
                        {
                            comCount++; //最初からDeCompressで始まる場合がある（フローのみ）
                        }

                        // Each pass writes group i in a fixed order: forward user program, forward
                        // AnyTran records, compress, the Com record, and then the downstream steps
                        // that read its files.
                        for (int i = 0; i < comCount; i++)
                        {
                            ResultUserProgram user = ResultExecution.GetUserProgram(data.Name, Result.IndexType.ForwardUserProgram, i);
                            ResultUserProgramFault userFault = ResultExecution.GetUserProgramFault(data.Name, Result.IndexType.ForwardUserProgram, i);
                            if (user != null) { XE_AF.Add(new XElement(createUserAppli(user, userFault))); }

                            createAnyApply(XE_AF, data.Name, Result.IndexType.ForwardAnyTran, i);

                            ResultCompress compress = ResultExecution.GetCompress(data.Name, Result.IndexType.Compress, i);
                            if (compress != null) { XE_AF.Add(new XElement(createCompress(compress))); }

                            ResultCom com = ResultExecution.GetCom(data.Name, Result.IndexType.Com, i);
                            ResultComFault comFault = ResultExecution.GetComFault(data.Name, Result.IndexType.Com, i);
                            ResultComNoReceiveFile comNoReceiveFile = ResultExecution.GetComNoReceiveFile(data.Name, Result.IndexType.Com, i);
                            ResultComProtocol comProtocol = ResultExecution.GetComProtocol(data.Name, Result.IndexType.Com, i);
                            if (com != null) { XE_AF.Add(new XElement(createComAppli(com, comFault, comNoReceiveFile, comProtocol, false))); }

                            // Counts and highest group numbers of the downstream steps in this
                            // flow set how far the downstream loop runs.
                            int deCompCount = ResultExecution.GetDeCompressCount(data.Name, Result.IndexType.DeCompress);
                            int anyTranCount = ResultExecution.GetAnyTranCount(data.Name, Result.IndexType.BackwardAnyTran);
                            int userProgramCount = ResultExecution.GetUserProgramCount(data.Name, Result.IndexType.BackwardUserProgram);

                            int underOfCount = 0;

                            int maxDecompGroupNo = ResultExecution.GetDeCompressMaxGroupID(data.Name, Result.IndexType.DeCompress);
                            int maxAnyTranGroupNo = ResultExecution.GetAnyTranMaxGroupID(data.Name, Result.IndexType.BackwardAnyTran);
                            int maxUserProgramGroupNo = ResultExecution.GetUserProgramMaxGroupID(data.Name, Result.IndexType.BackwardUserProgram);

                            int underOfMaxCount = 0;

                            if (isBk)
                            {
                                // With a merge, only the decompress and backward AnyTran figures
                                // set the bound, since backward user programs are written after
                                // the merge instead.
                                underOfCount = deCompCount > anyTranCount ? deCompCount : anyTranCount;

                                underOfMaxCount = maxDecompGroupNo > maxAnyTranGroupNo ? maxDecompGroupNo : maxAnyTranGroupNo;

                                // Downstream steps are written starting at group i. With several
                                // sends, each pass stops after its own group, and only the last
                                // send's pass goes on through the remaining groups, so each
                                // downstream group is written once. Example: two sends and a
                                // highest group of 3 write group 0 after the first send, then
                                // groups 1, 2 and 3 after the second. With a single send there is
                                // no break, and the loop runs through the highest group number, or
                                // up to underOfCount when that count is larger.
                                for (int j = i; j < Math.Max(underOfCount, underOfMaxCount + 1); j++)
                                {
                                    // Decompress record of group j first, then the backward
                                    // AnyTran records of the same group.
                                    ResultDeCompress deComp = ResultExecution.GetDeCompress(data.Name, Result.IndexType.DeCompress, j);
                                    if (deComp != null) { XE_AF.Add(new XElement(createDeCompress(deComp))); }

                                    createAnyApply(XE_AF, data.Name, Result.IndexType.BackwardAnyTran, j);

                                    if (comCount > 1)
                                    {
                                        if (i != comCount - 1) { break; }

                                        // Writes groups j+1 through underOfMaxCount. The break
                                        // after it ends the outer loop, because those groups are
                                        // already written.
                                        for (int k = j; k < underOfMaxCount; k++)
                                        {
                                            ResultDeCompress deComp_k1 = ResultExecution.GetDeCompress(data.Name, Result.IndexType.DeCompress, k + 1);
                                            if (deComp_k1 != null) { XE_AF.Add(new XElement(createDeCompress(deComp_k1))); }

                                            createAnyApply(XE_AF, data.Name, Result.IndexType.BackwardAnyTran, k + 1);
                                        }
                                        break;
                                    }
                                }
                            }
                            else
                            {
                                // Without a merge, the nested choices also bring in the backward
                                // user program figures, and a backward user program is written in
                                // each group.
                                underOfCount = deCompCount > anyTranCount ? deCompCount : (anyTranCount > userProgramCount ? anyTranCount : userProgramCount);

                                underOfMaxCount = maxDecompGroupNo > maxAnyTranGroupNo ? maxDecompGroupNo : (maxAnyTranGroupNo > maxUserProgramGroupNo ? maxAnyTranGroupNo : maxUserProgramGroupNo);

                                for (int j = i; j < Math.Max(underOfCount, underOfMaxCount + 1); j++)
                                {
                                    ResultDeCompress deComp = ResultExecution.GetDeCompress(data.Name, Result.IndexType.DeCompress, j);
                                    if (deComp != null) { XE_AF.Add(new XElement(createDeCompress(deComp))); }

                                    createAnyApply(XE_AF, data.Name, Result.IndexType.BackwardAnyTran, j);

                                    // The backward user program of group j and its fault record
                                    // come after that group's AnyTran records.
                                    ResultUserProgram userJ = ResultExecution.GetUserProgram(data.Name, Result.IndexType.BackwardUserProgram, j);
                                    ResultUserProgramFault userFaultJ = ResultExecution.GetUserProgramFault(data.Name, Result.IndexType.BackwardUserProgram, j);
                                    if (userJ != null) { XE_AF.Add(new XElement(createUserAppli(userJ, userFaultJ))); }

                                    if (comCount > 1)
                                    {
                                        if (i != comCount - 1) { break; }

                                        // Same catch-up as in the merge case, with the group's
                                        // user program written after its AnyTran records.
                                        for (int k = j; k < underOfMaxCount; k++)
                                        {
                                            ResultDeCompress deComp_k1 = ResultExecution.GetDeCompress(data.Name, Result.IndexType.DeCompress, k + 1);
                                            if (deComp_k1 != null) { XE_AF.Add(new XElement(createDeCompress(deComp_k1))); }

                                            createAnyApply(XE_AF, data.Name, Result.IndexType.BackwardAnyTran, k + 1);

                                            ResultUserProgram user_k1 = ResultExecution.GetUserProgram(data.Name, Result.IndexType.BackwardUserProgram, k + 1);
                                            ResultUserProgramFault userFault_k1 = ResultExecution.GetUserProgramFault(data.Name, Result.IndexType.BackwardUserProgram, k + 1);
                                            if (user_k1 != null) { XE_AF.Add(new XElement(createUserAppli(user_k1, userFault_k1))); }
                                        }
                                        break;
                                    }
                                }
                            }
                        }
                        // Applicationflows
                        XE_AFP.Add(XE_AF);

                        if (isBk)
                        {
                            // Only the first merge record is written, followed by the backward
                            // user program of group 0 with its fault record.
                            if (ResultExecution.Merge != null)
                            {
                                XE_AF.Add(new XElement(createMergeAppli(ResultExecution.Merge[0])));
                            }

                            ResultUserProgram user = ResultExecution.GetUserProgram(data.Name, Result.IndexType.BackwardUserProgram, 0);
                            ResultUserProgramFault userFault = ResultExecution.GetUserProgramFault(data.Name, Result.IndexType.BackwardUserProgram, 0);
                            if (user != null) { XE_AF.Add(new XElement(createUserAppli(user, userFault))); }
                        }
                    }
                }
                else
                {
                    // With no flow at all, an empty flow element with a blank name and a receive
                    // count of 0 keeps the document's shape.
                    XE_AFP.Add(createApplicationFlow(string.Empty, 0));
                }

                // Transmission
                XE_AFP.Add(transmission);

                // The root goes into the declared document only after the flow sections and the
                // Transmission section are in place.
                XD_AFP.Add(XE_AFP);

                // The folder is created on the first save. Save replaces any earlier file at the
                // same path.
                if (!Directory.Exists(_dirPath)) { Directory.CreateDirectory(_dirPath); }

                XD_AFP.Save(_filePath);

                ret = true;
            }
            catch (Exception ex)
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201594", new string[] { flowName, ex.Message });
            }

            return ret;
        }

        /// <summary>
        /// Registers flowName once, in order of first use, so each flow gets one section in Write.
        /// The box name is never registered. flowName must not be null, since Equals is called on
        /// it.
        /// </summary>
        public void ResultConfirmApplicationFlow(string flowName)
        {
            Logging.DebugBegan();

            if (flowName.Equals(Index.FlowBoxName)) { return; }

            if (ResultExecution.ApplicationFlow.Count == 0)
            {
                // Applicationflowの情報を設定
                ResultExecution.AddApplicationFlow(new ResultApplicationFlow { Name = flowName });
            }
            else
            {
                if (ResultExecution.ApplicationFlow.Where(af => af.Name.Equals(flowName)).Count() == 0)
                {
                    ResultExecution.AddApplicationFlow(new ResultApplicationFlow { Name = flowName });
                }
            }
        }

        /// <summary>
        /// Adds a user program and its fault record. The fault copies flow, group and index from
        /// the user program, so lookups by those keys find the pair together. Both lists grow by
        /// one, which keeps them aligned for the updates by position in setGroupID.
        /// </summary>
        public void ResultAppendUserProgram(ResultUserProgram user, ResultUserProgramFault fault)
        {
            Logging.DebugBegan();

            ResultConfirmApplicationFlow(user.Flow);

            user.UnitType = Result.UnitType.UserProgram;
            ResultExecution.AddUserProgram(user);

            fault.Flow = user.Flow;
            fault.GroupID = user.GroupID;
            fault.Index = user.Index;
            ResultExecution.AddUserProgramFault(fault);
        }

        /// <summary>
        /// Same pattern for an AnyTran record with its fault and skip records. The three lists must
        /// stay the same length, because setGroupID updates them by position.
        /// </summary>
        public void ResultAppendAny(ResultAny any, ResultAnyFault fault, ResultAnySkip skip)
        {
            Logging.DebugBegan();

            ResultConfirmApplicationFlow(any.Flow);

            any.UnitType = Result.UnitType.AnyTran;
            ResultExecution.AddAny(any);

            fault.Flow = any.Flow;
            fault.GroupID = any.GroupID;
            fault.Index = any.Index;
            ResultExecution.AddAnyFault(fault);

            skip.Flow = any.Flow;
            skip.GroupID = any.GroupID;
            skip.Index = any.Index;
            ResultExecution.AddAnySkip(skip);
        }

        /// <summary>
        /// Adds a Com record and its three companion records in one step. This is what keeps the
        /// four Com lists aligned by position for setFlowName, setGroupID and Write.
        /// </summary>
        public void ResultAppendCom(ResultCom com, ResultComFault fault, ResultComNoReceiveFile noReceiveFile, ResultComProtocol protocol)
        {
            Logging.DebugBegan();

            ResultConfirmApplicationFlow(com.Flow);

            // The type is chosen by comparing the upper-cased protocol text with the enum names.
            // For example, "ftp" gives FtpTran and "Sftp" gives SftpTran. Any other protocol
            // leaves the type as the caller set it.
            if (com.Protocol.ToUpper().Equals(Common.Protocol.FTP.ToString()))
            {
                com.UnitType = Result.UnitType.FtpTran;
            }
            else if (com.Protocol.ToUpper().Equals(Common.Protocol.SFTP.ToString()))
            {
                com.UnitType = Result.UnitType.SftpTran;
            }

            // The index is forced to Com before the companion records copy it.
            com.Index = Result.IndexType.Com;
            ResultExecution.AddCom(com);

            fault.Flow = com.Flow;
            fault.GroupID = com.GroupID;
            fault.Index = com.Index;
            ResultExecution.AddComFault(fault);

            noReceiveFile.Flow = com.Flow;
            noReceiveFile.GroupID = com.GroupID;
            noReceiveFile.Index = com.Index;
            ResultExecution.AddComNoReceiveFile(noReceiveFile);

            protocol.Flow = com.Flow;
            protocol.GroupID = com.GroupID;
            protocol.Index = com.Index;
            ResultExecution.AddComProtocol(protocol);
        }

        /// <summary>
        /// Merge records are not tied to a flow here, and Write writes only the first one.
        /// </summary>
        public void ResultAppendMerge(ResultMerge merge)
        {
            Logging.DebugBegan();

            merge.UnitType = Result.UnitType.Merge;
            merge.Index = Result.IndexType.Merge;
            ResultExecution.AddMerge(merge);
        }

        /// <summary>
        /// Registers the flow and sets type, index and name. Any name the caller gave is replaced.
        /// </summary>
        public void ResultAppendCompress(ResultCompress compress)
        {
            Logging.DebugBegan();

            ResultConfirmApplicationFlow(compress.Flow);

            compress.UnitType = Result.UnitType.Compress;
            compress.Index = Result.IndexType.Compress;
            compress.Name = ApplicationTypes.UnitNameCompress;
            ResultExecution.AddCompress(compress);
        }

        public void ResultAppendDeCompress(ResultDeCompress deCompress)
        {
            Logging.DebugBegan();

            ResultConfirmApplicationFlow(deCompress.Flow);

            int groupID = 0;
            try
            {
                // The new group is one more than the highest group already used in the same flow.
                // Example: flow A holding groups 0 and 1 gives 2. An empty list gives 0. When
                // other flows have records but this flow has none, Max throws on the empty
                // selection, the exception is swallowed and the group stays 0. setGroupID later
                // reassigns decompress groups from the matching Com records.
                groupID = ResultExecution.DeCompress.Count == 0 ? 0 : ResultExecution.DeCompress.Where(data => deCompress.Flow.Equals(data.Flow)).Select(data => data.GroupID).Max() + 1;
            }
            catch (Exception) { }

            deCompress.GroupID = groupID;
            deCompress.UnitType = Result.UnitType.DeCompress;
            deCompress.Index = Result.IndexType.DeCompress;
            deCompress.Name = ApplicationTypes.UnitNameDeCompress;
            ResultExecution.AddDeCompress(deCompress);
        }

        #endregion public method
    }
}
